' The window's own jobs: start, advanced mode, the server list dialog, tray, moving, exit and link.
Public Class StartTests

    <Fact>
    Public Sub Start_TakesTheServersAndSavedSettings_InTheUsersLanguage()
        Run(Sub()
                ' The blank line between the servers is skipped, so the list holds A and B.
                ' Advanced mode checks RadioButton2 and shows the list, and the zh-TW culture
                ' passed to Run gives the Traditional Chinese labels.
                UseFolder("A=127.0.0.1:1" & vbCrLf & vbCrLf & "B=http://127.0.0.1:2", advanced:=True, autoClose:=True)
                Dim f = StartForm1()
                Assert.Equal({"A", "B"}, f.ComboBox1.Items.Cast(Of String)())
                Assert.True(f.RadioButton2.Checked)
                Assert.True(f.ComboBox1.Visible)
                Assert.True(f.CheckBox1.Checked)
                Assert.Equal({"一般模式", "進階模式", "自動關閉"}, {f.RadioButton1.Text, f.RadioButton2.Text, f.CheckBox1.Text})
                Finish(f)
            End Sub, "zh-TW")
    End Sub

    <Fact>
    Public Sub AdvancedMode_ShowsTheServerList_LoadsTheChosenServer_AndIsSaved()
        Run(Sub()
                Serve("VERSION=12.2.1.3" & vbCrLf & "Live=http://127.0.0.1:{port}/forms")
                UseFolder("Local=127.0.0.1:{port}" & vbCrLf & "Up=http://127.0.0.1:{port}")
                Dim f = StartForm1()
                ' At start, normal mode loads the first server, Local, and shows its environments.
                Assert.True(f.Button1.Visible)
                f.admin_button.PerformClick()
                Assert.True(f.GroupBox1.Visible)
                f.RadioButton2.PerformClick()
                ' As in StartForm1, End_button being enabled again marks the end of the switch.
                WaitFor(Function() f.End_button.Enabled)
                Assert.True(f.ComboBox1.Visible)
                ' No server is loaded again, and no environment shows, until one is chosen.
                Assert.False(f.Button1.Visible)
                Assert.Equal({"Advanced_Mode = True", "Automatically_Close = False"}, File.ReadAllLines("config.txt"))
                f.ComboBox1.SelectedIndex = 1
                WaitFor(Function() f.Button1.Visible)
                Assert.Equal("Live", f.Button1.Text)
                Assert.False(f.Label2.Visible)
                f.RadioButton1.PerformClick()
                Assert.Equal({"Advanced_Mode = False", "Automatically_Close = False"}, File.ReadAllLines("config.txt"))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub ServerListDialog_OkRewritesTheList_CancelLeavesIt()
        Run(Sub()
                UseFolder("A=127.0.0.1:1", advanced:=True)
                Dim f = StartForm1()
                Dim shown As New List(Of String)
                ' Form2 opens modally, so the watcher in Ui hands it to Form2Action. Each action
                ' records the text shown, replaces it with two servers around a blank line, and
                ' presses OK or Cancel.
                Dim edit = Function(ok As Boolean) New Action(Of WindowsApp1.Form2)(
                    Sub(d)
                        shown.Add(d.TextBox1.Text)
                        d.TextBox1.Text = "B=127.0.0.1:2" & vbCrLf & vbCrLf & "C=http://127.0.0.1:3"
                        Call If(ok, d.OK_Button, d.Cancel_Button).PerformClick()
                    End Sub)
                Form2Action = edit(False)
                f.AP_Button.PerformClick()
                ' Cancel only closes the dialog, so neither the file nor the combo box changes.
                Assert.Equal({"A=127.0.0.1:1"}, File.ReadAllLines("serverlist.txt"))
                Assert.Equal({"A"}, f.ComboBox1.Items.Cast(Of String)())

                Form2Action = edit(True)
                f.AP_Button.PerformClick()
                ' Both showings give the original text, because Form2 refills its box from aplist
                ' each time it becomes visible; the cancelled edit is gone.
                Assert.Equal({"A=127.0.0.1:1", "A=127.0.0.1:1"}, shown)
                ' OK writes only the non-blank lines and calls Read_ServerList, which refreshes
                ' both the combo box and aplist.
                Assert.Equal({"B=127.0.0.1:2", "C=http://127.0.0.1:3"}, File.ReadAllLines("serverlist.txt"))
                Assert.Equal({"B", "C"}, f.ComboBox1.Items.Cast(Of String)())
                Assert.Equal({"B=127.0.0.1:2", "C=http://127.0.0.1:3"}, f.aplist.Cast(Of String)())
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub HideButton_HidesToTheTray_AndADoubleClickOnTheIconRestores()
        Run(Sub()
                UseFolder(advanced:=True)
                File.Copy(Path.Combine(Root, "src", "quarino logo.ico"), "quarino logo.ico")
                Dim f = StartForm1()
                f.Hide_Button.PerformClick()
                Assert.False(f.Visible)
                Assert.True(f.notifyIcon1.Visible)
                ' Raise gives the tray icon a double click, which restores the window and hides
                ' the icon.
                Raise(f.notifyIcon1, "OnDoubleClick", EventArgs.Empty)
                Assert.True(f.Visible)
                Assert.False(f.notifyIcon1.Visible)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggingTheFormOrTheLogo_MovesTheWindow()
        Run(Sub()
                UseFolder(advanced:=True)
                Dim f = StartForm1()
                Dim start As Point = f.Location
                ' Pressing at (5,5) and moving to (15,25) moves the window by (10,20); the move to
                ' (50,50) comes after the release and must not move it.
                Raise(f, "OnMouseDown", Mouse(5, 5))
                Raise(f, "OnMouseMove", Mouse(15, 25))
                Raise(f, "OnMouseUp", Mouse(15, 25))
                Raise(f, "OnMouseMove", Mouse(50, 50))
                Assert.Equal(New Point(start.X + 10, start.Y + 20), f.Location)
                ' The logo drags the window too: going from (5,5) to (2,4) is (-3,-1), so the
                ' total shift becomes (7,19).
                Raise(f.PictureBox1, "OnMouseDown", Mouse(5, 5))
                Raise(f.PictureBox1, "OnMouseMove", Mouse(2, 4))
                Raise(f.PictureBox1, "OnMouseUp", Mouse(2, 4))
                Assert.Equal(New Point(start.X + 7, start.Y + 19), f.Location)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheMakersLink_OpensItsSiteInTheBrowser()
        Run(Sub()
                UseFolder(advanced:=True)
                UseBrowser("http://www.jalmeto.example")
                Dim f = StartForm1()
                ' The first link's click is raised directly; the site's address should become the
                ' one line of browser.log.
                Raise(f.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0)))
                WaitFor(Function() File.Exists("browser.log") AndAlso ReadShared("browser.log").Length = 1)
                Assert.Equal({"http://www.jalmeto.example"}, ReadShared("browser.log"))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitButton_ClosesTheWindow()
        Run(Sub()
                UseFolder(advanced:=True)
                Dim f = StartForm1()
                ' Exit hides the window; Finish then disposes it, and its wait ends at once if the
                ' form is already disposed.
                f.End_button.PerformClick()
                Assert.False(f.Visible)
                Finish(f)
            End Sub)
    End Sub
End Class
