' Runs the launcher window. It reads server entries from serverlist.txt and two saved settings
' from config.txt, then fetches an environment list from the chosen server on a worker thread. Up
' to six buttons are filled and coloured from that list, and a click on one checks the locally
' registered Java version before a second worker thread starts the entry's URL. Worker results
' come back through events whose handlers only touch controls by queuing delegates with
' BeginInvoke. The fields version, list and linux are shared state: the list handler overwrites
' them, and StartStandalone copies them into the Functions object before each launch.
Imports Microsoft.Win32
Imports System.Globalization
Imports Microsoft.VisualBasic.CallType

Public Class Form1
    ''' <summary>
    ''' Raw non-empty lines of serverlist.txt in file order. The part before the first "=" is shown
    ''' in ComboBox1 and the part after it is the server address, so ComboBox1 indexes line up with
    ''' this list.
    ''' </summary>
    Public aplist As ArrayList
    ''' <summary>
    ''' VB turns the one-character string into a one-element Char array, so every Split below cuts
    ''' at "=".
    ''' </summary>
    Dim separator() As Char = "="
    ''' <summary>
    ''' Environment entries from the last server list, each shaped "caption=url". The ReadEnvList
    ''' handler replaces the whole array, and the six button handlers read indexes 0 to 5.
    ''' </summary>
    Dim list(4) As String
    ''' <summary>
    ''' admin and auto_close mirror the two lines of config.txt. Every writer of that file writes
    ''' both values, so each must be current before any handler rewrites it.
    ''' </summary>
    Dim admin As Boolean = False
    Dim auto_close As Boolean = False
    Dim JavaHome As String
    Dim version As String = "12.2.1.2"
    Dim linux As Boolean = False
    Dim Functions As New Functions()
    ''' <summary>
    ''' Upper-cased culture name such as "ZH-TW" or "EN-US". The text branches compare it by exact
    ''' equality, so a neutral culture like "ZH" falls through to English.
    ''' </summary>
    Public languages As String = System.Globalization.CultureInfo.CurrentCulture.ToString().ToUpper()
    ''' <summary>
    ''' CurrentVersion values from the four JavaSoft registry keys, converted to Double. They stay 0
    ''' when a key is absent, because 0 is the default passed to GetValue and Java_Reset clears them
    ''' before each check.
    ''' </summary>
    Dim jre_x64 As Double = 0
    Dim jdk_x64 As Double = 0
    Dim jre_x86 As Double = 0
    Dim jdk_x86 As Double = 0
    Dim jdk_version As String = "0"
    ''' <summary>
    ''' Major number of version, set in each button handler. Java_Get and Java_Check receive it as a
    ''' parameter of the same name, which shadows this field inside them.
    ''' </summary>
    Dim form_version As Double = 0
    ''' <summary>
    ''' Major Java version named in the warning text (17 or 8); it keeps its last value when neither
    ''' condition in Java_Check matches.
    ''' </summary>
    Dim java_required As Double = 0

    'Button Color'
    Dim colDefault As Color =ColorTranslator.FromHtml("#0089D7")
    Dim colDefault2 As Color = System.Drawing.Color.SteelBlue
    ''' <summary>
    ''' Palette for the codes "1" to "8" read by Button_Color; "d1" and "d2" pick the two default
    ''' colours.
    ''' </summary>
    Dim col1 As Color = System.Drawing.Color.Red
    Dim col2 As Color = System.Drawing.Color.DarkOrange
    Dim col3 As Color = System.Drawing.Color.Gold
    Dim col4 As Color = System.Drawing.Color.Green
    Dim col5 As Color = System.Drawing.Color.Blue
    Dim col6 As Color = System.Drawing.Color.Indigo
    Dim col7 As Color = System.Drawing.Color.Purple
    Dim col8 As Color = System.Drawing.Color.Black

    ''' <summary>
    ''' For each button, col1 is its resting colour and col2 its colour while pressed. Button_Color
    ''' sets them, and a change of server resets them.
    ''' </summary>
    Dim btn1col1 As Color = colDefault
    Dim btn1col2 As Color = colDefault2
    Dim btn2col1 As Color = colDefault
    Dim btn2col2 As Color = colDefault2
    Dim btn3col1 As Color = colDefault
    Dim btn3col2 As Color = colDefault2
    Dim btn4col1 As Color = colDefault
    Dim btn4col2 As Color = colDefault2
    Dim btn5col1 As Color = colDefault
    Dim btn5col2 As Color = colDefault2
    Dim btn6col1 As Color = colDefault
    Dim btn6col2 As Color = colDefault2

    'Move Panel
    Private nClick, nOldWnd As Point
    ''' <summary>
    ''' Shared by the form and PictureBox1 handlers, so a drag can start on either surface; only a
    ''' left-button MouseUp ends it.
    ''' </summary>
    Private isMouseDown As Boolean = False
    ''' <summary>
    ''' Resting position of each environment button, captured once in Load. MouseUp restores it, so
    ''' the 1-pixel press offset never builds up over repeated clicks.
    ''' </summary>
    Private originalLocations As New Dictionary(Of Button, Point)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts a window drag. It records the window's screen position and the click point in client
    ''' coordinates, which the MouseMove handler uses to compute how far the pointer has moved.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            nOldWnd = New Point(Me.Left, Me.Top)
            nClick = New Point(e.X, e.Y)
            isMouseDown = True
        End If
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' e is relative to the form, which has already moved, so e minus nClick is the pointer
    ''' movement since the last event. Example: window at (100,100), click at (10,10), pointer now
    ''' at client (15,12): the window moves to (105,102), and that becomes the new base.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If isMouseDown Then
            Me.Top = e.Y + nOldWnd.Y - nClick.Y
            Me.Left = e.X + nOldWnd.X - nClick.X
            nOldWnd.X = Me.Left
            nOldWnd.Y = Me.Top
        End If
    End Sub
    ''' <summary>
    ''' Ends a drag begun on the picture box; a right-button release leaves the drag running.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            isMouseDown = False
        End If
    End Sub

    ''' <summary>
    ''' Same drag start as the form's handler, but e is relative to PictureBox1. That still works
    ''' because only the difference from nClick is used.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            nOldWnd = New Point(Me.Left, Me.Top)
            nClick = New Point(e.X, e.Y)
            isMouseDown = True
        End If
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Same delta arithmetic as Form1_MouseMove, in PictureBox1 coordinates.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If isMouseDown Then
            Me.Top = e.Y + nOldWnd.Y - nClick.Y
            Me.Left = e.X + nOldWnd.X - nClick.X
            nOldWnd.X = Me.Left
            nOldWnd.Y = Me.Top
        End If
    End Sub


    ''' <summary>
    ''' Clears the shared drag flag after a left-button release on the form itself.
    ''' </summary>
    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            isMouseDown = False
        End If
    End Sub

    ''' <summary>
    ''' Clips a button to a path of four corner arcs joined by CloseFigure's straight edges. With
    ''' radius 2, the top-left arc sits in a 4x4 box at the origin and sweeps from 180 to 270
    ''' degrees; pixels outside the region are neither drawn nor clickable.
    ''' </summary>
    Private Sub MakeButtonRounded(button As Button, radius As Integer)
        Dim path As New System.Drawing.Drawing2D.GraphicsPath()
        Dim rect As New Rectangle(0, 0, button.Width, button.Height)

        ' Add rounded corners to the path
        path.AddArc(rect.X, rect.Y, radius * 2, radius * 2, 180, 90)
        path.AddArc(rect.Right - radius * 2, rect.Y, radius * 2, radius * 2, 270, 90)
        path.AddArc(rect.Right - radius * 5, rect.Bottom - radius * 5, radius * 5, radius * 5, 0, 90)
        path.AddArc(rect.X, rect.Bottom - radius * 2, radius * 2, radius * 2, 90, 90)
        path.CloseFigure()

        ' Set the button's region to the path
        button.Region = New Region(path)
    End Sub

    ''' <summary>
    ''' Startup order matters. Shapes and resting positions are captured before anything moves the
    ''' buttons, and labels are localised. The server list must fill ComboBox1 before config.txt is
    ''' applied, because checking RadioButton1 selects index 0, which starts loading that server's
    ''' environments.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set rect angle
        MakeButtonRounded(Button1, 2)
        MakeButtonRounded(Button2, 2)
        MakeButtonRounded(Button3, 2)
        MakeButtonRounded(Button4, 2)
        MakeButtonRounded(Button5, 2)
        MakeButtonRounded(Button6, 2)

        ' Must run before any MouseDown can move a button, since the MouseUp handlers restore
        ' these exact points.
        originalLocations(Button1) = Button1.Location
        originalLocations(Button2) = Button2.Location
        originalLocations(Button3) = Button3.Location
        originalLocations(Button4) = Button4.Location
        originalLocations(Button5) = Button5.Location
        originalLocations(Button6) = Button6.Location

        'Set Button Color'
        ' Button1
        Button1.FlatStyle = FlatStyle.Flat
        ' Paint handlers are attached here instead of with Handles; each one paints over the flat
        ' button with its current BackColor.
        AddHandler Button1.Paint, AddressOf Button1_Paint

        ' Button2
        Button2.FlatStyle = FlatStyle.Flat
        AddHandler Button2.Paint, AddressOf Button2_Paint

        ' Button3
        Button3.FlatStyle = FlatStyle.Flat
        AddHandler Button3.Paint, AddressOf Button3_Paint
        ' Button4
        Button4.FlatStyle = FlatStyle.Flat
        AddHandler Button4.Paint, AddressOf Button4_Paint

        ' Button5
        Button5.FlatStyle = FlatStyle.Flat
        AddHandler Button5.Paint, AddressOf Button5_Paint

        ' Button6
        Button6.FlatStyle = FlatStyle.Flat
        AddHandler Button6.Paint, AddressOf Button6_Paint

        ' Set circle 
        Dim graph As New Drawing2D.GraphicsPath()
        ' Clips PictureBox2, the image shown while work is in progress, to the ellipse inside its
        ' client area.
        graph.AddEllipse(PictureBox2.ClientRectangle)
        Dim circleRegion As New Region(graph)
        PictureBox2.Region = circleRegion

        ' Check user language
        If languages.Equals("ZH-TW") Or languages.Equals("ZH-HK") Or languages.Equals("ZH-MO") Then
            RadioButton1.Text = "一般模式"
            RadioButton2.Text = "進階模式"
            CheckBox1.Text = "自動關閉"
            Label2.Text = "無 法 連 接 伺 服 器"
        ElseIf languages.Equals("ZH-CN") Then
            RadioButton1.Text = "一般模式"
            RadioButton2.Text = "进阶模式"
            CheckBox1.Text = "自动关闭"
            Label2.Text = "无 法 连 接 伺 服 器"
        Else
            RadioButton1.Text = "Normal"
            RadioButton2.Text = "Advanced"
            CheckBox1.Text = "Auto Close"
            Label2.Text = "Unable to connect to server"
        End If


        ' Reads serverlist.txt relative to the working directory; a missing file throws here and
        ' Load stops.
        Read_ServerList()
        Dim ln As String

        ' Read config.txt
        Dim sr2 As New IO.StreamReader("config.txt")
        Dim lines(3) As String
        lines(2) = ""

        ' k keeps counting past 2 so the loop can drain the file, but only indexes 0 to 2 are
        ' stored.
        Dim k As Int16 = 0
        While sr2.Peek > -1
            ln = sr2.ReadLine()
            If (k < 3) Then lines(k) = ln
            k = k + 1
        End While
        sr2.Close()

        ' ToUpper plus Contains makes "Advanced_Mode = True" match in any letter case. Setting
        ' Checked fires the radio handlers, which rewrite config.txt while auto_close is still
        ' False; if CheckBox1 changes state below, its handler writes the file again with the
        ' loaded value.
        If lines(0).ToUpper.Contains("TRUE") Then
            admin = True
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If

        ' Same test for the auto-close line; the CheckBox handler keeps auto_close in step if this
        ' changes the check state.
        If lines(1).ToUpper.Contains("TRUE") Then
            auto_close = True
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

    End Sub

    ' Read serverlist.txt and add URL to ComboBox. Form2 calls this again after it rewrites the file.
    Public Sub Read_ServerList()
        ' A fresh list is built each call, so entries removed from the file disappear and nothing
        ' is duplicated when Form2 triggers a reload.
        aplist = New ArrayList()
        Dim sr1 As New IO.StreamReader("serverlist.txt")
        Dim ln As String

        ' Peek returns -1 at end of file; blank lines are skipped so they never become empty combo
        ' entries.
        While sr1.Peek > -1
            ln = sr1.ReadLine()
            If Not ln.Equals("") Then
                aplist.Add(ln)
            End If
        End While
        sr1.Close()

        ' The combo shows only the name before the first "="; a line without "=" shows in full but
        ' later fails when its address part is read.
        ComboBox1.Items.Clear()
        For Each i As String In aplist
            ComboBox1.Items.Add(i.Split(separator)(0))
        Next
    End Sub

    ''' <summary>
    ''' Builds a small modal dialog on the fly. The OK button's DialogResult closes the dialog and
    ''' becomes the return value, and AcceptButton makes Enter act like OK. Closing with the
    ''' title-bar button returns Cancel.
    ''' </summary>
    Public Shared Function ShowCustomMessage(message As String, title As String) As DialogResult
        Dim form As New Form()
        Dim label As New Label()
        Dim okButton As New Button()

        ' Set form properties
        form.Text = title
        form.ClientSize = New System.Drawing.Size(250, 100)
        form.FormBorderStyle = FormBorderStyle.FixedDialog
        form.StartPosition = FormStartPosition.CenterScreen

        ' Set label properties
        label.Text = message
        label.SetBounds(9, 20, 230, 40)
        label.AutoSize = True

        ' Set button properties
        okButton.Text = "OK"
        okButton.SetBounds(85, 60, 75, 23)
        okButton.DialogResult = DialogResult.OK

        ' Add controls to the form
        form.Controls.AddRange(New Control() {label, okButton})

        ' Set form AcceptButton and CancelButton
        form.AcceptButton = okButton

        ' Show the form as a dialog, dispose it, and return the result
        Using form
            ' ShowDialog blocks until the dialog closes; the Using block disposes the form once
            ' the result has been taken.
            Return form.ShowDialog()
        End Using
    End Function

    ''' <summary>
    ''' Only the field for the chosen branch is assigned, so callers run Java_Reset first so that
    ''' values from a previous click don't carry over.
    ''' </summary>
    Private Sub Java_Get(form_version As Double)

        'OpenBaan'
        If form_version = 14 Then
            ' Major version 14 uses the JDK key. Example: CurrentVersion "17.0.2" gives jdk_x64 =
            ' 17, and JavaHome is read from the "17.0.2" subkey with "\bin" added. When the key is
            ' missing, the method returns with jdk_x64 still 0 from Java_Reset.
            Dim registryKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\JDK"
            Dim registryValue As Object = My.Computer.Registry.GetValue(registryKey, "CurrentVersion", Nothing)
            If registryValue Is Nothing Then
                Return
            Else
                Dim versiontemp As String() = registryValue.ToString().Split(New Char() {"."c})
                jdk_x64 = Convert.ToDouble(versiontemp(0))
                jdk_version = registryValue.ToString()
                JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\JDK\" + jdk_version + "\", "JavaHome", 0) + "\bin"
            End If
        Else
            'Baan'
            jre_x64 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Runtime Environment", "CurrentVersion", 0)
            ' Other versions read all four runtime and SDK keys, 64-bit and Wow6432Node, relying
            ' on late-bound conversion of the registry value to Double; "1.8" becomes 1.8.
            jdk_x64 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Development Kit", "CurrentVersion", 0)
            jre_x86 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Runtime Environment", "CurrentVersion", 0)
            jdk_x86 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Development Kit", "CurrentVersion", 0)

            ' The first key equal to exactly 1.8 wins, in the order 64-bit runtime, 64-bit SDK,
            ' 32-bit runtime, 32-bit SDK. If none match, JavaHome keeps whatever value it had
            ' before.
            If jre_x64 = 1.8 Then
                JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Runtime Environment\" & jre_x64, "JavaHome", 0) + "\bin"
            ElseIf jdk_x64 = 1.8 Then
                JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Development Kit\" & jdk_x64, "JavaHome", 0) + "\bin"
            ElseIf jre_x86 = 1.8 Then
                JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Runtime Environment\" & jre_x86, "JavaHome", 0) + "\bin"
            ElseIf jdk_x86 = 1.8 Then
                JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Development Kit\" & jdk_x86, "JavaHome", 0) + "\bin"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a red warning label and a modal dialog naming the required Java version, then hides
    ''' PictureBox2 through Process_Event. No launch follows.
    ''' </summary>
    Private Sub Java_Check(form_version As Double)
        PictureBox2.Visible = True
        Label4.ForeColor = Color.FromName("red")
        Label4.Location = New Point(50, 347)

        ' Version 14 needs a JDK reporting 17, and lower versions need 1.8, which the message
        ' shows as 8.
        If form_version = 14 And jdk_x64 <> 17 Then
            java_required = 17
        ElseIf form_version < 14 And jdk_x64 <> 1.8 Then
            java_required = 8
        End If

        If languages.Equals("ZH-TW") Or languages.Equals("ZH-HK") Or languages.Equals("ZH-MO") Then
            Label4.Text = "未檢測到 Java, 需安裝 Java " + java_required.ToString() + "！"
            ' Show makes sure the form is visible, for example after it was hidden to the tray,
            ' before the modal dialog appears.
            Show()
            Dim result = ShowCustomMessage("未檢測到 Java, 需安裝 Java " + java_required.ToString() + " ！", "警告")
            ' The dialog result is passed on, but Process_Event only hides PictureBox2.
            Process_Event(result)
        ElseIf languages.Equals("ZH-CN") Then
            Label4.Text = "未检测到 Java, 需安装 Java " + java_required.ToString() + " ！"
            Show()
            Dim result = ShowCustomMessage("未检测到 Java, 需安装 Java " + java_required.ToString() + " ！", "警告")
            Process_Event(result)
        Else
            Label4.Text = "Java " + java_required.ToString() + " is required!"
            Show()
            Dim result = ShowCustomMessage("Java " + java_required.ToString() + " is required!", "ALERT")
            Process_Event(result)
        End If
    End Sub

    Private Sub Java_Reset()
        jre_x64 = 0
        jdk_x64 = 0
        jre_x86 = 0
        jdk_x86 = 0
    End Sub

    ''' <summary>
    ''' Everything is disabled while the worker thread loads the list, so the user can't start a
    ''' second load or launch an environment from the old list. EndLoading re-enables the
    ''' controls when loading finishes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' Buttons are hidden as well as disabled; ShowEnvButton makes each one visible again only
        ' when the new list has an entry for it.
        Button1.Enabled = False
        Button1.Visible = False
        Button2.Enabled = False
        Button2.Visible = False
        Button3.Enabled = False
        Button3.Visible = False
        Button4.Enabled = False
        Button4.Visible = False
        Button5.Enabled = False
        Button5.Visible = False
        Button6.Enabled = False
        Button6.Visible = False
        Label2.Visible = False
        PictureBox2.Visible = True
        ComboBox1.Enabled = False
        AP_Button.Enabled = False
        Hide_Button.Enabled = False
        admin_button.Enabled = False
        End_button.Enabled = False

        'Set Color'
        Button1.BackColor = colDefault
        ' Colours go back to defaults so a button with no colour codes in the new list does not
        ' keep the previous server's colours.
        Button2.BackColor = colDefault
        Button3.BackColor = colDefault
        Button4.BackColor = colDefault
        Button5.BackColor = colDefault
        Button6.BackColor = colDefault

        btn1col1 = colDefault
        btn1col2 = colDefault2
        btn2col1 = colDefault
        btn2col2 = colDefault2
        btn3col1 = colDefault
        btn3col2 = colDefault2
        btn4col1 = colDefault
        btn4col2 = colDefault2
        btn5col1 = colDefault
        btn5col2 = colDefault2
        btn6col1 = colDefault
        btn6col2 = colDefault2


        ' Run Function
        Try
            Dim address As String
            ' A SelectedIndex of -1 or a line without "=" throws ArgumentOutOfRangeException or
            ' IndexOutOfRangeException, which the catch blocks below turn into the "unable to
            ' connect" state.
            If aplist(ComboBox1.SelectedIndex).Split(separator)(1).Contains("http") Then
                address = String.Format("{0}/envlist.ini", aplist(ComboBox1.SelectedIndex).Split(separator)(1))
            Else
                address = String.Format("http://{0}/envlist.ini", aplist(ComboBox1.SelectedIndex).Split(separator)(1))
            End If

            ' The address must be stored before the thread starts, since ReadEnvList runs against
            ' the Functions object's fields.
            Functions.address = address
            Dim thread1 As New Threading.Thread(AddressOf Functions.ReadEnvList)
            ' ReadEnvListFinished is raised from the worker, which is why its handler touches the
            ' visible controls only through BeginInvoke.
            RemoveHandler Functions.ReadEnvListFinished, AddressOf ReadEnvListFinishedEventHandler
            AddHandler Functions.ReadEnvListFinished, AddressOf ReadEnvListFinishedEventHandler
            ' Removing before adding keeps exactly one subscription, however many times the
            ' selection changes, so each finished list is handled once.
            thread1.Start()

        Catch Ex As ArgumentException
            ' ArgumentOutOfRangeException lands here. Controls are re-enabled and Label2 shows the
            ' connection error, because no worker was started and EndLoading will never run.
            PictureBox2.Visible = False
            ComboBox1.Enabled = True
            AP_Button.Enabled = True
            Hide_Button.Enabled = True
            admin_button.Enabled = True
            End_button.Enabled = True

            Label2.Visible = True
            ComboBox1.Text = ""
        Catch ex As Exception
            ' Any other failure before the thread starts gets the same recovery as the block
            ' above.
            PictureBox2.Visible = False
            ComboBox1.Enabled = True
            AP_Button.Enabled = True
            Hide_Button.Enabled = True
            admin_button.Enabled = True
            End_button.Enabled = True

            Label2.Visible = True
            ComboBox1.Text = ""
        End Try
    End Sub

    ' Start the process
    Private Sub StartStandalone(url As String)
        ' Locks every control so no second launch or list load can start; only Timer1_Tick, armed
        ' by the finished handler, unlocks them.
        GroupBox1.Visible = False
        PictureBox2.Visible = True
        ComboBox1.Enabled = False
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
        Button6.Enabled = False
        AP_Button.Enabled = False
        admin_button.Enabled = False
        Hide_Button.Enabled = False
        End_button.Enabled = False

        ' All launch inputs are copied into the Functions object before the thread starts, because
        ' the worker reads them from there. JavaHome comes from the Java_Get call just made.
        Functions.url = url
        Functions.JavaHome = JavaHome
        Functions.version = version
        Functions.linux = linux
        Functions.languages = languages

        Dim thread2 As New Threading.Thread(AddressOf Functions.StartStandalone)
        ' Same remove-then-add step as for the list load, so one launch raises exactly one
        ' finished callback.
        RemoveHandler Functions.StartStandaloneFinished, AddressOf StartStandaloneFinishedEventHandler
        AddHandler Functions.StartStandaloneFinished, AddressOf StartStandaloneFinishedEventHandler
        thread2.Start()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        ' Reset must come before Java_Get, because Java_Get assigns only the fields of its own
        ' branch.
        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(0).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(0).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same Java check and launch as Button1_Click, using entry 1 of list.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(1).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(1).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as Button1_Click, using entry 2 of list.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(2).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(2).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, using entry 3 of list.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(3).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(3).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as Button1_Click, using entry 4 of list.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(4).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(4).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, using entry 5 of list.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim versiontemp As String() = version.Split(New Char() {"."c})
        form_version = Convert.ToDouble(versiontemp(0))

        Java_Reset()
        Java_Get(form_version)

        If form_version = 14 Then
            If jdk_x64 <> 17 Then
                Java_Check(form_version)
            Else
                Label4.Text = ""
                StartStandalone(list(5).Split(separator, 2)(1))
            End If
        ElseIf form_version <= 12 Then
            If jdk_x86 = 1.8 Or jdk_x64 = 1.8 Or jre_x86 = 1.8 Or jre_x64 = 1.8 Then
                Label4.Text = ""
                StartStandalone(list(5).Split(separator, 2)(1))
            Else
                Java_Check(form_version)
            End If
        End If
    End Sub

    ' Button Color Modify
    Private Sub Button1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Paint is raised after the default drawing, so this handler paints over it. The fill, the
        ' border in FlatAppearance.BorderColor and the centred text make BackColor the only colour
        ' source. All six Paint handlers have the same body.
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using
        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Gives a pressed look: the pressed colour, padding, and a 1-pixel shift down and right.
    ''' </summary>
    Private Sub Button1_MouseDown(sender As Object, e As MouseEventArgs) Handles Button1.MouseDown
        Button1.BackColor = btn1col2
        Button1.Padding = New Padding(3, 3, 0, 0)
        Button1.Location = New Point(Button1.Location.X + 1, Button1.Location.Y + 1)
    End Sub

    ''' <summary>
    ''' Restores the resting colour and the position stored in Load, which undoes the MouseDown
    ''' shift exactly.
    ''' </summary>
    Private Sub Button1_MouseUp(sender As Object, e As MouseEventArgs) Handles Button1.MouseUp
        Button1.BackColor = btn1col1
        Button1.Padding = New Padding(0, 0, 0, 0)
        Button1.Location = originalLocations(Button1)

    End Sub

    ''' <summary>
    ''' Same drawing as Button1_Paint.
    ''' </summary>
    Private Sub Button2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using
        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Pressed look for Button2; see Button1_MouseDown.
    ''' </summary>
    Private Sub Button2_MouseDown(sender As Object, e As MouseEventArgs) Handles Button2.MouseDown
        Button2.BackColor = btn2col2
        Button2.Padding = New Padding(3, 3, 0, 0)
        Button2.Location = New Point(Button2.Location.X + 1, Button2.Location.Y + 1)
    End Sub

    ''' <summary>
    ''' Release for Button2; see Button1_MouseUp.
    ''' </summary>
    Private Sub Button2_MouseUp(sender As Object, e As MouseEventArgs) Handles Button2.MouseUp
        Button2.BackColor = btn2col1
        Button2.Padding = New Padding(0, 0, 0, 0)
        Button2.Location = originalLocations(Button2)
    End Sub

    ''' <summary>
    ''' Same drawing as Button1_Paint.
    ''' </summary>
    Private Sub Button3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using

        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Pressed look for Button3.
    ''' </summary>
    Private Sub Button3_MouseDown(sender As Object, e As MouseEventArgs) Handles Button3.MouseDown
        Button3.BackColor = btn3col2
        Button3.Padding = New Padding(3, 3, 0, 0)
        Button3.Location = New Point(Button3.Location.X + 1, Button3.Location.Y + 1)
    End Sub

    ''' <summary>
    ''' Release for Button3.
    ''' </summary>
    Private Sub Button3_MouseUp(sender As Object, e As MouseEventArgs) Handles Button3.MouseUp
        Button3.BackColor = btn3col1
        Button3.Padding = New Padding(0, 0, 0, 0)
        Button3.Location = originalLocations(Button3)
    End Sub

    ''' <summary>
    ''' Same drawing as Button1_Paint.
    ''' </summary>
    Private Sub Button4_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using

        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Pressed look for Button4.
    ''' </summary>
    Private Sub Button4_MouseDown(sender As Object, e As MouseEventArgs) Handles Button4.MouseDown
        Button4.BackColor = btn4col2
        Button4.Padding = New Padding(3, 3, 0, 0)
        Button4.Location = New Point(Button4.Location.X + 1, Button4.Location.Y + 1)
    End Sub

    ''' <summary>
    ''' Release for Button4.
    ''' </summary>
    Private Sub Button4_MouseUp(sender As Object, e As MouseEventArgs) Handles Button4.MouseUp
        Button4.BackColor = btn4col1
        Button4.Padding = New Padding(0, 0, 0, 0)
        Button4.Location = originalLocations(Button4)
    End Sub

    ''' <summary>
    ''' Same drawing as Button1_Paint.
    ''' </summary>
    Private Sub Button5_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using

        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Pressed look for Button5.
    ''' </summary>
    Private Sub Button5_MouseDown(sender As Object, e As MouseEventArgs) Handles Button5.MouseDown
        Button5.BackColor = btn5col2
        Button5.Padding = New Padding(3, 3, 0, 0)
        Button5.Location = New Point(Button5.Location.X + 1, Button5.Location.Y + 1)
    End Sub


    ''' <summary>
    ''' Release for Button5.
    ''' </summary>
    Private Sub Button5_MouseUp(sender As Object, e As MouseEventArgs) Handles Button5.MouseUp
        Button5.BackColor = btn5col1
        Button5.Padding = New Padding(0, 0, 0, 0)
        Button5.Location = originalLocations(Button5)
    End Sub

    ''' <summary>
    ''' Same drawing as Button1_Paint.
    ''' </summary>
    Private Sub Button6_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim button As Button = DirectCast(sender, Button)

        Using brush As New SolidBrush(button.BackColor)
            e.Graphics.FillRectangle(brush, e.ClipRectangle)
        End Using

        ControlPaint.DrawBorder(e.Graphics, button.ClientRectangle, button.FlatAppearance.BorderColor, ButtonBorderStyle.Solid)
        TextRenderer.DrawText(e.Graphics, button.Text, button.Font, button.ClientRectangle, button.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub


    ''' <summary>
    ''' Pressed look for Button6.
    ''' </summary>
    Private Sub Button6_MouseDown(sender As Object, e As MouseEventArgs) Handles Button6.MouseDown
        Button6.BackColor = btn6col2
        Button6.Padding = New Padding(3, 3, 0, 0)
        Button6.Location = New Point(Button6.Location.X + 1, Button6.Location.Y + 1)
    End Sub


    ''' <summary>
    ''' Release for Button6.
    ''' </summary>
    Private Sub Button6_MouseUp(sender As Object, e As MouseEventArgs) Handles Button6.MouseUp
        Button6.BackColor = btn6col1
        Button6.Padding = New Padding(0, 0, 0, 0)
        Button6.Location = originalLocations(Button6)

    End Sub

    ''' <summary>
    ''' Opens Form2 through its default instance, modally, so this form waits until that editor
    ''' closes.
    ''' </summary>
    Private Sub AP_Button_Click(sender As Object, e As EventArgs) Handles AP_Button.Click
        GroupBox1.Visible = False
        Form2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Swaps to the pressed image and padding; MouseUp swaps back.
    ''' </summary>
    Private Sub AP_Button_MouseDown(sender As Object, e As MouseEventArgs) Handles AP_Button.MouseDown
        AP_Button.BackgroundImage = My.Resources.按鈕3_2_25x25
        AP_Button.Padding = New Padding(2, 2, 0, 0)
    End Sub

    Private Sub AP_Button_MouseUp(sender As Object, e As MouseEventArgs) Handles AP_Button.MouseUp
        AP_Button.BackgroundImage = My.Resources.按鈕3_1_25x25
        AP_Button.Padding = New Padding(0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Application.Exit closes all forms and ends the message loop, whether or not a worker is
    ''' still running.
    ''' </summary>
    Private Sub End_Button_Click(sender As Object, e As EventArgs) Handles End_button.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so each new NotifyIcon assigned in Hide_Button_Click is wired to
    ''' notifyIcon1_DoubleClick automatically.
    ''' </summary>
    Friend WithEvents notifyIcon1 As NotifyIcon
    ''' <summary>
    ''' Hides the window to the tray. Any earlier icon is disposed first, so repeated hides leave
    ''' only one tray icon. The new icon is loaded from a file in the working directory.
    ''' </summary>
    Private Sub Hide_Button_Click(sender As Object, e As EventArgs) Handles Hide_Button.Click
        GroupBox1.Visible = False
        If notifyIcon1 IsNot Nothing Then notifyIcon1.Dispose()
        components = New System.ComponentModel.Container()
        notifyIcon1 = New System.Windows.Forms.NotifyIcon(components)
        notifyIcon1.Icon = New Icon("quarino logo.ico")
        notifyIcon1.Visible = True
        Visible = False
    End Sub

    ''' <summary>
    ''' Hides the tray icon and shows the form again; the icon object stays alive until the next
    ''' hide replaces it.
    ''' </summary>
    Private Sub notifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles notifyIcon1.DoubleClick
        notifyIcon1.Visible = False
        Show()
    End Sub

    ' Too quick make button Enable
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Unlocks everything StartStandalone locked and hides PictureBox2. Timer1 turns itself off
        ' so this runs once per launch.
        PictureBox2.Visible = False
        ComboBox1.Enabled = True
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button5.Enabled = True
        Button6.Enabled = True
        AP_Button.Enabled = True
        admin_button.Enabled = True
        Hide_Button.Enabled = True
        End_button.Enabled = True
        Timer1.Enabled = False

    End Sub

    ''' <summary>
    ''' Toggles GroupBox1; the other handlers hide it on any click elsewhere, so it behaves like a
    ''' drop-down.
    ''' </summary>
    Private Sub admin_button_Click(sender As Object, e As EventArgs) Handles admin_button.Click
        If GroupBox1.Visible = False Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Normal mode hides the server picker and loads the first server automatically. It returns
    ''' early on uncheck, because the other radio button's handler covers that change.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If Not RadioButton1.Checked Then Return
        Try
            ComboBox1.Visible = False
            AP_Button.Visible = False
            admin = False
            ' Setting index 0 when it is already 0 raises no SelectedIndexChanged. Going through
            ' -1 forces a reload; the -1 pass takes the catch path, then index 0 starts the real
            ' load. An empty ComboBox1 throws here and reaches the MsgBox.
            If ComboBox1.SelectedIndex = 0 Then ComboBox1.SelectedIndex = -1
            ComboBox1.SelectedIndex = 0

            ' Rewrites both config lines, keeping the auto-close value and setting advanced mode
            ' off.
            Dim sw As New IO.StreamWriter("config.txt", False)
            sw.WriteLine("Advanced_Mode = False")
            sw.WriteLine("Automatically_Close = " + auto_close.ToString())
            sw.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Advanced mode shows the server picker and hides all environment buttons until a server is
    ''' chosen. The current list stays in memory.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If Not RadioButton2.Checked Then Return
        Try
            admin = True
            ComboBox1.Visible = True
            AP_Button.Visible = True
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            If languages.Equals("ZH-TW") Or languages.Equals("ZH-HK") Or languages.Equals("ZH-MO") Then
                ComboBox1.Text = "請選擇伺服器..."
            ElseIf languages.Equals("ZH-CN") Then
                ComboBox1.Text = "请选择伺服器..."
            Else
                ComboBox1.Text = "Choose connection..."
            End If

            ' Rewrites both config lines with advanced mode on.
            Dim sw As New IO.StreamWriter("config.txt", False)
            sw.WriteLine("Advanced_Mode = True")
            sw.WriteLine("Automatically_Close = " + auto_close.ToString())
            sw.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites config.txt with the current advanced flag and the new auto-close state. This
    ''' handler has no try block, so a write failure escapes to the caller.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        GroupBox1.Visible = False
        Dim sw As New IO.StreamWriter("config.txt", False)

        If CheckBox1.Checked = True Then
            auto_close = True
            sw.WriteLine("Advanced_Mode = " + admin.ToString())
            sw.WriteLine("Automatically_Close = True")
        Else
            auto_close = False
            sw.WriteLine("Advanced_Mode = " + admin.ToString())
            sw.WriteLine("Automatically_Close = False")
        End If
        sw.Close()
    End Sub

    ' Set Button Color
    Public Sub Button_Color(color As String, btnNum As String)

        ' Parses codes like "3,5" into a resting colour (col3) and a pressed colour (col5), and
        ' stores them in the field pair for button btnNum.
        Dim c As String() = color.Split(","c)
        Dim color1 As Color = colDefault
        Dim color2 As Color = colDefault2

        Dim colors1 As String = c(0).Trim()
        Dim colors2 As String = If(c.Length > 1, c(1).Trim(), "")
        ' Only exactly two codes are used. "3" alone or "1,2,3" leaves both defaults, and an
        ' unknown code like "9" leaves that slot at its default.
        If c.Length = 2 Then
            If colors1.Equals("1") Then
                color1 = col1
            ElseIf colors1.Equals("2") Then
                color1 = col2
            ElseIf colors1.Equals("3") Then
                color1 = col3
            ElseIf colors1.Equals("4") Then
                color1 = col4
            ElseIf colors1.Equals("5") Then
                color1 = col5
            ElseIf colors1.Equals("6") Then
                color1 = col6
            ElseIf colors1.Equals("7") Then
                color1 = col7
            ElseIf colors1.Equals("8") Then
                color1 = col8
            ElseIf colors1.Equals("d1") Then
                color1 = colDefault
            ElseIf colors1.Equals("d2") Then
                color1 = colDefault2
            End If

            If colors2.Equals("1") Then
                color2 = col1
            ElseIf colors2.Equals("2") Then
                color2 = col2
            ElseIf colors2.Equals("3") Then
                color2 = col3
            ElseIf colors2.Equals("4") Then
                color2 = col4
            ElseIf colors2.Equals("5") Then
                color2 = col5
            ElseIf colors2.Equals("6") Then
                color2 = col6
            ElseIf colors2.Equals("7") Then
                color2 = col7
            ElseIf colors2.Equals("8") Then
                color2 = col8
            ElseIf colors2.Equals("d1") Then
                color2 = colDefault
            ElseIf colors2.Equals("d2") Then
                color2 = colDefault2
            End If

        End If
        ' A btnNum outside "1" to "6" parses colours but stores nothing.
        If btnNum.Equals("1") Then
            btn1col1 = color1
            btn1col2 = color2
        ElseIf btnNum.Equals("2") Then
            btn2col1 = color1
            btn2col2 = color2
        ElseIf btnNum.Equals("3") Then
            btn3col1 = color1
            btn3col2 = color2
        ElseIf btnNum.Equals("4") Then
            btn4col1 = color1
            btn4col2 = color2
        ElseIf btnNum.Equals("5") Then
            btn5col1 = color1
            btn5col2 = color2
        ElseIf btnNum.Equals("6") Then
            btn6col1 = color1
            btn6col2 = color2
        End If

    End Sub

    'Handle the ReadEnvList event from Class Function 
    Public Sub ReadEnvListFinishedEventHandler(list As String(), version As String, linux As Boolean)

        ' Runs on the worker thread. These fields are plain assignments; controls are changed only
        ' through BeginInvoke below. The returned version decides the Java check on the next
        ' button click.
        Me.version = version
        Me.list = list
        Me.linux = linux

        ' Two-element arrays because BeginInvoke spreads an object array over the delegate's
        ' parameters: a button and its caption, or a label and the combo.
        Dim Detail6(1) As Object
        Dim Detail5(1) As Object
        Dim Detail4(1) As Object
        Dim Detail3(1) As Object
        Dim Detail2(1) As Object
        Dim Detail1(1) As Object
        'button 1'
        If Not list(0).Equals("") Then
            Detail1(0) = Button1
            Detail1(1) = list(0).Split(separator, 2)(0)

            'Split
            Dim btnText As String = Detail1(1)
            If btnText.Contains("###") Then
                btnText = Detail1(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail1(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "1")
                ' Button_Color has already updated btn1col1 on this thread; the queued lambda
                ' reads it later on the UI thread and applies it as BackColor.
                BeginInvoke(New MethodInvoker(Sub() Button1.BackColor = btn1col1))
            End If

            Detail1(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail1)
        Else
            ' An empty first entry is taken as a failed load: the error label shows and the combo
            ' text is cleared. Empty entries for buttons 2 to 6 just leave those buttons hidden.
            Detail1(0) = Label2
            Detail1(1) = ComboBox1

            BeginInvoke(New ShowUnableToConnectDelegate(AddressOf ShowUnableToConnect), Detail1)
        End If

        'button 2'
        If Not list(1).Equals("") Then
            ' Same caption and colour handling as for button 1, using entry 1.
            Detail2(0) = Button2
            Detail2(1) = list(1).Split(separator, 2)(0)

            'Split
            Dim btnText As String = Detail2(1)
            If btnText.Contains("###") Then
                btnText = Detail2(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail2(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "2")
                BeginInvoke(New MethodInvoker(Sub() Button2.BackColor = btn2col1))
            End If

            Detail2(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail2)
        End If

        'button 3'
        If Not list(2).Equals("") Then
            ' Same handling, using entry 2.
            Detail3(0) = Button3
            Detail3(1) = list(2).Split(separator, 2)(0)
            'Split
            Dim btnText As String = Detail3(1)
            If btnText.Contains("###") Then
                btnText = Detail3(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail3(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "3")
                BeginInvoke(New MethodInvoker(Sub() Button3.BackColor = btn3col1))
            End If

            Detail3(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail3)

        End If

        'button 4'
        If Not list(3).Equals("") Then
            ' Same handling, using entry 3.
            Detail4(0) = Button4
            Detail4(1) = list(3).Split(separator, 2)(0)

            'Split
            Dim btnText As String = Detail4(1)
            If btnText.Contains("###") Then
                btnText = Detail4(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail4(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "4")
                BeginInvoke(New MethodInvoker(Sub() Button4.BackColor = btn4col1))
            End If

            Detail4(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail4)
        End If

        'button 5'
        If Not list(4).Equals("") Then
            ' Same handling, using entry 4.
            Detail5(0) = Button5
            Detail5(1) = list(4).Split(separator, 2)(0)

            'Split
            Dim btnText As String = Detail5(1)
            If btnText.Contains("###") Then
                btnText = Detail5(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail5(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "5")
                BeginInvoke(New MethodInvoker(Sub() Button5.BackColor = btn5col1))
            End If

            Detail5(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail5)
        End If

        'button 6'
        If Not list(5).Equals("") Then
            ' Same handling, using entry 5.
            Detail6(0) = Button6
            Detail6(1) = list(5).Split(separator, 2)(0)

            'Split
            Dim btnText As String = Detail6(1)
            If btnText.Contains("###") Then
                btnText = Detail6(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(0)
                Dim colorCodes As String = Detail6(1).ToString.Split(New String() {"###"}, 2, StringSplitOptions.None)(1)
                Button_Color(colorCodes.Trim, "6")
                BeginInvoke(New MethodInvoker(Sub() Button6.BackColor = btn6col1))
            End If

            Detail6(1) = btnText
            BeginInvoke(New ShowEnvButtonDelegate(AddressOf ShowEnvButton), Detail6)
        End If

        ' EndLoading is queued last, so the shared controls unlock only after the queued button
        ' updates before it have run.
        Dim Details(5) As Object
        Details(0) = PictureBox2
        Details(1) = ComboBox1
        Details(2) = AP_Button
        Details(3) = admin_button
        Details(4) = Hide_Button
        Details(5) = End_button
        BeginInvoke(New EndLoadingDelegate(AddressOf EndLoading), Details)

    End Sub
    'Handle the StartStandalone event from Class Function
    Public Sub StartStandaloneFinishedEventHandler(success As Boolean)
        ' The form closes only when auto-close is on and the worker reports success. Timer1 is
        ' armed in every case, so controls unlock even after a failure.
        If auto_close = True And success = True Then
            BeginInvoke(New CloseFormDelegate(AddressOf CloseForm), Me)
        End If
        BeginInvoke(New EnableTimerDelegate(AddressOf EnableTimer), Timer1)
    End Sub

    'Delegate methods to update UI Elements
    Public Sub ShowEnvButton(ByVal Control As Button, ByVal str As String)
        ' Runs on the UI thread through BeginInvoke; sets the caption and shows the button
        ' enabled.
        Control.Text = str
        Control.Enabled = True
        Control.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the connection error label and blanks the combo text.
    ''' </summary>
    Public Sub ShowUnableToConnect(ByVal lab As Label, ByVal combo As ComboBox)
        lab.Visible = True
        combo.Text = ""
    End Sub

    ''' <summary>
    ''' Parameter order must match the Details array built in ReadEnvListFinishedEventHandler:
    ''' indicator, combo, then four buttons.
    ''' </summary>
    Public Sub EndLoading(ByVal pic As PictureBox, ByVal combo As ComboBox, ByVal apb As Button, ByVal adb As Button, ByVal hib As Button, ByVal endb As Button)
        pic.Visible = False
        combo.Enabled = True
        apb.Enabled = True
        adb.Enabled = True
        hib.Enabled = True
        endb.Enabled = True
    End Sub

    ''' <summary>
    ''' Timer1 is a WinForms timer, so it is enabled from the UI thread through this queued call,
    ''' not directly from the worker.
    ''' </summary>
    Public Sub EnableTimer(ByVal time As Timer)
        time.Enabled = True
    End Sub

    ''' <summary>
    ''' Signatures for the BeginInvoke calls; each argument array must match its delegate's
    ''' parameter count and types, or the queued call fails.
    ''' </summary>
    Public Delegate Sub ShowEnvButtonDelegate(ByVal Control As Button, ByVal str As String)
    Public Delegate Sub ShowUnableToConnectDelegate(ByVal lab As Label, ByVal combo As ComboBox)
    Public Delegate Sub EndLoadingDelegate(ByVal pic As PictureBox, ByVal combo As ComboBox, ByVal apb As Button, ByVal adb As Button, ByVal hib As Button, ByVal endb As Button)
    Public Delegate Sub EnableTimerDelegate(ByVal time As Timer)
    Public Delegate Sub CloseFormDelegate(ByVal form1 As Form)

    ''' <summary>
    ''' Clicking the combo also closes GroupBox1.
    ''' </summary>
    Private Sub ComboBox1_Click(sender As Object, e As EventArgs) Handles ComboBox1.Click
        GroupBox1.Visible = False
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Opens the fixed site in the default handler for http links.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.jalmeto.example")
    End Sub

    ''' <summary>
    ''' Called after each Java warning dialog; only hides PictureBox2, whatever the dialog returned.
    ''' </summary>
    Private Sub Process_Event(ByVal result As DialogResult)
        PictureBox2.Visible = False
    End Sub


    Private Sub Process_Exited(sender As Object, e As EventArgs)
        PictureBox2.Visible = False

        jre_x64 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Runtime Environment", "CurrentVersion", 0)
        jdk_x64 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Development Kit", "CurrentVersion", 0)
        jre_x86 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Runtime Environment", "CurrentVersion", 0)
        jdk_x86 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Development Kit", "CurrentVersion", 0)

        If jre_x64 >= 1.8 Then
            JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Runtime Environment\" & jre_x64, "JavaHome", 0) + "\bin"
        ElseIf jdk_x64 >= 1.8 Then
            JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Development Kit\" & jdk_x64, "JavaHome", 0) + "\bin"
        ElseIf jre_x86 >= 1.8 Then
            JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Runtime Environment\" & jre_x86, "JavaHome", 0) + "\bin"
        ElseIf jdk_x86 >= 1.8 Then
            JavaHome = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\JavaSoft\Java Development Kit\" & jdk_x86, "JavaHome", 0) + "\bin"
        End If

        If jdk_x86 >= 1.8 Or jdk_x64 >= 1.8 Or jre_x86 >= 1.8 Or jre_x64 >= 1.8 Then
            Application.Restart()
        End If
        Return
    End Sub


    ''' <summary>
    ''' Queued from the launch-finished handler so that Close runs on the UI thread.
    ''' </summary>
    Public Sub CloseForm(ByVal form1 As Form)
        form1.Close()
    End Sub

End Class
