' The environment list: Functions.ReadEnvList against the server stand-in, and Form1's buttons.
Public Class EnvListTests

    ''' <summary>
    ''' Subscribes a handler that packs the event's list, version and Linux flag into an array, then
    ''' calls ReadEnvList on this thread and reads the array right after, so the result is Nothing
    ''' unless the event is raised before ReadEnvList returns.
    ''' </summary>
    Private Function Read(address As String) As Object()
        Dim result As Object() = Nothing
        Dim f As New WindowsApp1.Functions()
        AddHandler f.ReadEnvListFinished, Sub(list, version, linux) result = {list, version, linux}
        f.address = address
        f.ReadEnvList()
        Return result
    End Function

    <Fact>
    Public Sub ReadEnvList_GivesVersionLinuxAndUpToSixRows_WebMovedToTheEnd()
        Run(Sub()
                UseFolder()
                Serve(String.Join(vbCrLf, "VERSION=14.1.2.0", "LINUX=true", "", "(!WEB)Web=http://w/x", "A=http://a", "",
                                  "B###1,2=http://b", "C=c", "D=d", "E=e", "F=f"))
                ' VERSION and LINUX are not rows, and blank lines are skipped, which leaves seven
                ' entries; only the first six are given, so F is dropped. The (!WEB) marker moves
                ' from the front of its row to the end, and the ###1,2 suffix stays.
                Dim result = Read(String.Format("http://127.0.0.1:{0}/envlist.ini", Port))
                Assert.Equal({"Web=http://w/x(!WEB)", "A=http://a", "B###1,2=http://b", "C=c", "D=d", "E=e"}, result(0))
                Assert.Equal("14.1.2.0", result(1))
                Assert.True(result(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub ReadEnvList_WithNoServer_GivesSixEmptyRowsAndTheDefaultVersion()
        Run(Sub()
                UseFolder()
                Dim result = Read("http://127.0.0.1:1/envlist.ini")
                Assert.Equal({"", "", "", "", "", ""}, result(0))
                Assert.Equal("12.2.1.2", result(1))
                Assert.False(result(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub NormalMode_ShowsTheFirstServersEnvironments_InTheirColours()
        Run(Sub()
                Serve(String.Join(vbCrLf, "VERSION=12.2.1.3", "Test=http://t", "Prod###4,8=http://p", "Train###d2,1=http://r", "Solo###3=http://s"))
                UseFolder()
                Dim f = StartForm1()
                Dim buttons = {f.Button1, f.Button2, f.Button3, f.Button4, f.Button5}
                ' Names lose their ### suffix, and with four rows the fifth button stays hidden; a
                ' hidden Label2 means the server was reached.
                Assert.Equal({"Test", "Prod", "Train", "Solo"}, buttons.Take(4).Select(Function(b) b.Text))
                Assert.Equal({True, True, True, True, False}, buttons.Select(Function(b) b.Visible))
                Assert.False(f.Label2.Visible)
                Dim blue As Integer = ColorTranslator.FromHtml("#0089D7").ToArgb()
                ' Test, with no suffix, and Solo, whose suffix has one code, keep the default
                ' blue; Prod and Train take the colours that their suffixes give.
                Assert.Equal({blue, Color.Green.ToArgb(), Color.SteelBlue.ToArgb(), blue}, buttons.Take(4).Select(Function(b) b.BackColor.ToArgb()))
                ' Held down, a button shows its second colour one pixel lower and further right.
                Dim at As Point = f.Button2.Location
                ' Raise calls the protected handler directly; Prod's second colour is black.
                Raise(f.Button2, "OnMouseDown", Mouse(3, 3))
                Assert.Equal(Color.Black.ToArgb(), f.Button2.BackColor.ToArgb())
                Assert.Equal(New Point(at.X + 1, at.Y + 1), f.Button2.Location)
                Raise(f.Button2, "OnMouseUp", Mouse(3, 3))
                Assert.Equal(Color.Green.ToArgb(), f.Button2.BackColor.ToArgb())
                Assert.Equal(at, f.Button2.Location)
                Raise(f.Button3, "OnMouseDown", Mouse(3, 3))
                Assert.Equal(Color.Red.ToArgb(), f.Button3.BackColor.ToArgb())
                Raise(f.Button3, "OnMouseUp", Mouse(3, 3))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub NormalMode_WithTheServerDown_SaysItCannotConnect()
        Run(Sub()
                ' Port 1 has no listener, so the first server can't be reached; the message is in
                ' English because Run uses en-US by default.
                UseFolder("Down=127.0.0.1:1")
                Dim f = StartForm1()
                Assert.True(f.Label2.Visible)
                Assert.Equal("Unable to connect to server", f.Label2.Text)
                Assert.False(f.Button1.Visible)
                Finish(f)
            End Sub)
    End Sub
End Class
