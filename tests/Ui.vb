<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers: each test runs on a UI thread of its own in a new working folder, with the stand-ins
' in stubs/ as the outside world (server, Java registry keys, browser). Modal dialogs that open meanwhile
' are closed by a watcher, which keeps their texts in Dialogs; Form2 is handed to Form2Action instead.
Public Module Ui
    Public ReadOnly Root As String = FindRoot()
    Private ReadOnly registryFolder As String = SetRegistryPath()
    Private ReadOnly serverFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Public ReadOnly Port As Integer = StartServer()
    Public ReadOnly Dialogs As New List(Of String)
    Public Form2Action As Action(Of WindowsApp1.Form2)
    Private ReadOnly seen As New HashSet(Of Form)
    Private ReadOnly watcher As Thread = StartWatcher()

    Private Function FindRoot() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Return dir
    End Function

    ' Mono reads HKEY_LOCAL_MACHINE from this folder; it must be set before the first registry read.
    Private Function SetRegistryPath() As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", dir)
        Return dir
    End Function

    Private Function StartServer() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim free As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim t As New Thread(Sub() EnvServer.Program.Main({free.ToString(), serverFolder})) With {.IsBackground = True}
        t.Start()
        Thread.Sleep(500)
        Return free
    End Function

    ' The envlist.ini that the server stand-in serves; "{port}" stands for its port.
    Public Sub Serve(envlist As String)
        File.WriteAllText(Path.Combine(serverFolder, "envlist.ini"), envlist.Replace("{port}", Port.ToString()))
    End Sub

    Public Sub Register()
        Process.Start("bash", String.Format("""{0}/stubs/register-java"" ""{1}""", Root, registryFolder)).WaitForExit()
    End Sub

    Public Sub Unregister()
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\JavaSoft", False)
    End Sub

    ' Runs body on a new STA thread, in the given culture, and rethrows what it throws.
    Public Sub Run(body As Action, Optional culture As String = "en-US")
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        SyncLock Dialogs
            Dialogs.Clear()
        End SyncLock
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception("On the UI thread: " & failure.Message, failure)
    End Sub

    ' A new working folder with serverlist.txt and config.txt, as the launcher finds them.
    Public Function UseFolder(Optional servers As String = "Local=127.0.0.1:{port}", Optional advanced As Boolean = False, Optional autoClose As Boolean = False) As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Environment.CurrentDirectory = dir
        File.WriteAllText("serverlist.txt", servers.Replace("{port}", Port.ToString()) & vbCrLf)
        File.WriteAllLines("config.txt", {"Advanced_Mode = " & advanced.ToString(), "Automatically_Close = " & autoClose.ToString()})
        Return dir
    End Function

    ' Puts the browser stand-in at the path that Mono's Process.Start(url) runs in the working folder.
    Public Sub UseBrowser(url As String)
        Dim file As String = url.Replace("://", ":/")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Process.Start("ln", String.Format("-s ""{0}/stubs/browser"" ""{1}""", Root, file)).WaitForExit()
    End Sub

    ' Form1 as the program starts it: the default instance, shown, with its first load finished.
    Public Function StartForm1() As WindowsApp1.Form1
        Dim form As WindowsApp1.Form1 = WindowsApp1.My.MyProject.Forms.Form1
        form.Show()
        WaitFor(Function() form.End_button.Enabled)
        Return form
    End Function

    ' Closes Form1 once no worker thread can still BeginInvoke into it.
    Public Sub Finish(form As Form)
        WaitFor(Function() form.IsDisposed OrElse CType(form, WindowsApp1.Form1).End_button.Enabled)
        form.Dispose()
    End Sub

    Public Sub WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not done()
            If DateTime.Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ' Raises a component's non-public On... method, as a real mouse, link or tray event would.
    Public Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    Public Function Mouse(x As Integer, y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ' Reads a file that another process may still be writing.
    Public Function ReadShared(file As String) As String()
        Using reader As New StreamReader(New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return reader.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Public Function Logs() As String()
        Return If(Directory.Exists("log"), Directory.GetFiles("log", "ERP_log_*.txt"), {})
    End Function

    Private Function StartWatcher() As Thread
        Dim t As New Thread(AddressOf Watch) With {.IsBackground = True}
        t.Start()
        Return t
    End Function

    Private Sub Watch()
        Do
            Try
                For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    Dim dialog As Form = form
                    If dialog.Modal AndAlso dialog.Visible AndAlso dialog.IsHandleCreated AndAlso Remember(dialog, True) Then
                        ' A dialog shown again later is handled again.
                        AddHandler dialog.VisibleChanged, Sub() If Not dialog.Visible Then Remember(dialog, False)
                        dialog.BeginInvoke(New MethodInvoker(Sub() Handle(dialog)))
                    End If
                Next
            Catch ex As InvalidOperationException
            End Try
            Thread.Sleep(50)
        Loop
    End Sub

    Private Function Remember(dialog As Form, add As Boolean) As Boolean
        SyncLock seen
            Return If(add, seen.Add(dialog), seen.Remove(dialog))
        End SyncLock
    End Function

    Private Sub Handle(dialog As Form)
        If TypeOf dialog Is WindowsApp1.Form2 Then
            Form2Action(CType(dialog, WindowsApp1.Form2))
            Return
        End If
        ' Mono's message box draws its text itself and keeps it in msgbox_text.
        Dim message = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim text As String = If(message Is Nothing, dialog.Controls(0).Text, CStr(message.GetValue(dialog)))
        SyncLock Dialogs
            Dialogs.Add(text)
        End SyncLock
        dialog.Close()
    End Sub
End Module
