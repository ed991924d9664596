''' <summary>
''' The server list's editor, opened from AP_Button. Each line is one "Name=address" entry, as in
''' serverlist.txt.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim languages As String = Form1.languages
        If languages.Equals("ZH-TW") Or languages.Equals("ZH-HK") Or languages.Equals("ZH-MO") Then
            Text = "伺服器清單"
            OK_Button.Text = "確定"
            Cancel_Button.Text = "取消"
        ElseIf languages.Equals("ZH-CN") Then
            Text = "伺服器列表"
            OK_Button.Text = "确定"
            Cancel_Button.Text = "取消"
        Else
            Text = "Server list"
            OK_Button.Text = "OK"
            Cancel_Button.Text = "Cancel"
        End If
    End Sub

    ' The dialog is hidden, not disposed, when it closes, so the list is filled each time it shows.
    Private Sub Form2_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            TextBox1.Text = String.Join(vbCrLf, Form1.aplist.ToArray())
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim sw As New IO.StreamWriter("serverlist.txt", False)
        For Each ln As String In TextBox1.Lines
            If Not ln.Trim().Equals("") Then
                sw.WriteLine(ln)
            End If
        Next
        sw.Close()
        Form1.Read_ServerList()
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Close()
    End Sub
End Class
