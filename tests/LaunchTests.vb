' Launching: Functions.StartStandalone with the server and Java stand-ins, and Form1's buttons.
Public Class LaunchTests

    Private Const Forms12 As String = "VERSION=12.2.1.3" & vbCrLf & "Prod=http://127.0.0.1:{port}/forms?config=prod"

    ''' <summary>
    ''' Sets the URL, version, Linux flag, language and a JavaHome in the bin folder under
    ''' stubs/java. It returns what StartStandaloneFinished reported, or Nothing if that event was
    ''' not raised during the call.
    ''' </summary>
    Private Function Launch(url As String, version As String, linux As Boolean) As Boolean?
        Dim success As Boolean? = Nothing
        Dim f As New WindowsApp1.Functions()
        AddHandler f.StartStandaloneFinished, Sub(ok) success = ok
        f.url = url
        f.JavaHome = Path.Combine(Root, "stubs", "java") & "\bin"
        f.version = version
        f.linux = linux
        f.languages = "EN-US"
        ' On this test's thread, so that what it throws fails the test; a failure shows its message box.
        f.StartStandalone()
        Return success
    End Function

    <Theory>
    <InlineData("12.2.1.2", False, "frmsal.jar")>
    <InlineData("12.2.1.3", False, "frmsal_12213.jar")>
    <InlineData("12.2.1.3NOCACHE", False, "frmsal_12213_NOCACHE.jar")>
    <InlineData("12.2.1.19", False, "frmsal_122119.jar")>
    <InlineData("14.1.2.0", True, "linux_frmsal_14120.jar")>
    Public Sub StartStandalone_RunsJavaWithTheVersionsJar_LogsIt_AndKeepsOneOlderLog(version As String, linux As Boolean, jar As String)
        Run(Sub()
                Dim dir = UseFolder()
                Directory.CreateDirectory("log")
                ' Three older logs are aged one, two and three hours; after the launch only the
                ' newest of them, ERP_log_old1.txt, should remain beside the new log.
                For hours = 1 To 3
                    File.WriteAllText("log/ERP_log_old" & hours & ".txt", "")
                    File.SetLastWriteTime("log/ERP_log_old" & hours & ".txt", DateTime.Now.AddHours(-hours))
                Next
                Dim url = String.Format("http://127.0.0.1:{0}/forms?config=prod", Port)
                Assert.True(Launch(url, version, linux))
                ' The new log is the only one without "old" in its name. Another process may still
                ' be writing it, so the test waits for its two lines: the jar's full path in the
                ' working folder, then the URL.
                Dim newLog = Logs().Single(Function(l) Not l.Contains("old"))
                WaitFor(Function() ReadShared(newLog).Length = 2)
                Assert.Equal({dir & "\" & jar, url}, ReadShared(newLog))
                Assert.Equal({newLog, Path.Combine("log", "ERP_log_old1.txt")}, Logs().OrderBy(Function(l) l))
            End Sub)
    End Sub

    <Theory>
    <InlineData("http://127.0.0.1:1/forms")>
    <InlineData("127.0.0.1:1/forms")>
    Public Sub StartStandalone_WithoutTheHandshake_RunsNoJava_AndReportsFalse(url As String)
        Run(Sub()
                UseFolder()
                ' With no handshake answer, whether or not the URL has a scheme, no log is written
                ' and the only dialog is the failure message; Run clears Dialogs before each test.
                Assert.False(Launch(url, "12.2.1.3", False))
                Assert.Empty(Logs())
                Assert.Equal({"Can't find QuariNo"}, Dialogs)
            End Sub)
    End Sub

    <Fact>
    Public Sub FormsEnvironment_Click_RunsJava_AndLogsItsOutput()
        ' Register writes the Java keys into the folder that MONO_REGISTRY_PATH names, before
        ' Form1 starts.
        Register()
        Serve(Forms12)
        Run(Sub()
                Dim dir = UseFolder()
                Dim f = StartForm1()
                f.Button1.PerformClick()
                WaitFor(Function() Logs().Length = 1 AndAlso ReadShared(Logs()(0)).Length = 2)
                Assert.Equal({dir & "\frmsal_12213.jar", String.Format("http://127.0.0.1:{0}/forms?config=prod", Port)}, ReadShared(Logs()(0)))
                ' Waiting for Button1 to be enabled again lets the launch finish before Finish;
                ' autoClose is False from UseFolder, so the window stays visible.
                WaitFor(Function() f.Button1.Enabled)
                Assert.True(f.Visible)
                Assert.Empty(Dialogs)
                Finish(f)
            End Sub)
    End Sub

    <Theory>
    <InlineData("12.2.1.3", "Java 8 is required!", "frmsal_12213.jar")>
    <InlineData("14.1.2.0", "Java 17 is required!", "frmsal_14120.jar")>
    Public Sub JavaCheck_WithoutJava_SaysWhichIsRequired_AndWithItLaunches(version As String, message As String, jar As String)
        Serve("VERSION=" & version & vbCrLf & "Prod=http://127.0.0.1:{port}/forms")
        Run(Sub()
                UseFolder()
                Dim f = StartForm1()
                ' The keys are removed after Form1 has started, so the check happens at the click:
                ' Label4 and a dialog name the Java that is needed, no log is written and the
                ' button stays enabled.
                Unregister()
                f.Button1.PerformClick()
                Assert.Equal(message, f.Label4.Text)
                Assert.Equal({message}, Dialogs)
                Assert.True(f.Button1.Enabled)
                Assert.Empty(Logs())
                Register()
                f.Button1.PerformClick()
                WaitFor(Function() Logs().Length = 1 AndAlso ReadShared(Logs()(0)).Length = 2)
                Assert.EndsWith("\" & jar, ReadShared(Logs()(0))(0))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub WebEnvironment_OpensTheBrowser_WithNoHandshakeAndNoJava()
        Register()
        ' Nothing listens on port 1, so a handshake there would fail.
        Serve("VERSION=12.2.1.3" & vbCrLf & "(!WEB)Portal=http://127.0.0.1:1/web")
        Run(Sub()
                UseFolder()
                ' UseBrowser links the browser script at the path that Process.Start(url) runs, so
                ' opening the URL shows up as a line in browser.log.
                UseBrowser("http://127.0.0.1:1/web")
                Dim f = StartForm1()
                Assert.Equal("Portal", f.Button1.Text)
                f.Button1.PerformClick()
                WaitFor(Function() File.Exists("browser.log") AndAlso ReadShared("browser.log").Length = 1 AndAlso f.Button1.Enabled)
                Assert.Equal({"http://127.0.0.1:1/web"}, ReadShared("browser.log"))
                Assert.Empty(Logs())
                Assert.Empty(Dialogs)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoClose_IsSaved_AndClosesTheWindowAfterALaunch()
        Register()
        Serve(Forms12)
        Run(Sub()
                UseFolder()
                Dim f = StartForm1()
                f.CheckBox1.Checked = True
                ' Ticking the box rewrites config.txt at once with both settings; after the launch
                ' the form closes itself and is disposed.
                Assert.Equal({"Advanced_Mode = False", "Automatically_Close = True"}, File.ReadAllLines("config.txt"))
                f.Button1.PerformClick()
                WaitFor(Function() f.IsDisposed)
                Assert.Single(Logs())
            End Sub)
    End Sub
End Class
