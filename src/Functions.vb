''' <summary>
''' Reads an environment list from a remote text file and launches a chosen entry, either through
''' the shell or by running a Java jar, and reports each outcome through an event. The caller fills
''' the public fields first: address for ReadEnvList, then url, version, linux, JavaHome and
''' languages for StartStandalone. ReadEnvList parses key=value lines and up to six entry rows. For
''' an entry without the (!WEB) marker, StartStandalone first asks the entry's host for a base64
''' reply and compares the decoded text with a fixed marker before it runs the jar. Both methods
''' first trim the log folder, and a jar launch writes the child's output into a new timestamped log
''' there.
''' </summary>
Public Class Functions
    Public Event ReadEnvListFinished(list() As String, version As String, linux As Boolean)
    Public Event StartStandaloneFinished(success As Boolean)

    Private Const BASE_LOG_DIR_RELATIVE As String = "./log/"
    Private Const LOG_FILE_PREFIX As String = "ERP_log_"
    Private Const LOG_CLEANUP_COUNT As Integer = 1
    ''' <summary>
    ''' Resolved once, when the instance is created, against the process's current directory, so a
    ''' later change of current directory does not move it.
    ''' </summary>
    Private BASE_LOG_DIR As String = System.IO.Path.GetFullPath(BASE_LOG_DIR_RELATIVE)
    ''' <summary>
    ''' Keeps only the newest LOG_CLEANUP_COUNT files matching ERP_log_*.txt by last write time and
    ''' deletes the rest, so three logs leave only the newest. A missing folder returns at once, and
    ''' a failed delete, such as a file still held open, is skipped so the other files are still
    ''' tried.
    ''' </summary>
    Public Sub CleanupLogs(directoryPath As String)
        If Not System.IO.Directory.Exists(directoryPath) Then
            Return
        End If
        Try
            Dim dirInfo As New System.IO.DirectoryInfo(directoryPath)
            Dim files As System.IO.FileInfo() = dirInfo.GetFiles(System.String.Format("{0}*.txt", LOG_FILE_PREFIX))

            Dim filesToDelete As System.Collections.Generic.List(Of System.IO.FileInfo) = System.Linq.Enumerable.ToList(System.Linq.Enumerable.Skip(System.Linq.Enumerable.OrderByDescending(files, Function(f) f.LastWriteTime), LOG_CLEANUP_COUNT))

            For Each file As System.IO.FileInfo In filesToDelete
                Try
                    file.Delete()
                Catch ex As System.Exception

                End Try
            Next

        Catch ex As System.Exception
        End Try

    End Sub
    Sub ReadEnvList()
        CleanupLogs(BASE_LOG_DIR)

        ' These defaults are reported when the list has no VERSION= line or no LINUX=TRUE line.
        Dim newVersion As String = "12.2.1.2"
        Dim isLinux As Boolean = False
        Dim temp(6) As String
        temp = {"", "", "", "", "", ""}

        Try

            Using client As New Net.WebClient(), textFile As IO.StreamReader = New IO.StreamReader(client.OpenRead(address))
                temp = {"", "", "", "", "", ""}
                Dim i As Integer = 0
                Do While textFile.Peek > -1
                    Dim row As String = textFile.ReadLine
                    ' Blank lines are skipped and keys match case-insensitively. The value is the
                    ' text between the first and second '=', so VERSION=1=2 yields 1.
                    If row.Equals("") Then
                    Else
                        If row.ToUpper.StartsWith("VERSION=") Then
                            newVersion = row.Split(separator)(1)
                        ElseIf row.ToUpper.StartsWith("LINUX=") Then
                            If row.ToUpper.Split(separator)(1).Equals("TRUE") Then
                                isLinux = True
                            End If
                        Else
                            If i < 6 Then
                                If row.StartsWith("(!WEB)") Then
                                    row = row.Replace("(!WEB)", "") & "(!WEB)"
                                End If
                                temp(i) = row
                                i += 1
                            Else
                            End If
                        End If
                    End If
                Loop
                textFile.Close()
            End Using

        Catch ex As ArgumentException
            ' A failure discards the entries read so far, but a version or Linux flag already
            ' parsed is still reported.
            temp = {"", "", "", "", "", ""}
        Catch ex As Exception
            temp = {"", "", "", "", "", ""}
        End Try



        ' The list passed here always has six elements, filled with empty strings where no entry
        ' was read.
        RaiseEvent ReadEnvListFinished(temp, newVersion, isLinux)
    End Sub

    Dim separator As String = "="
    Dim slash As String = "/"

    Sub StartStandalone()
        CleanupLogs(BASE_LOG_DIR)

        Dim success = False
        Dim jar = "frmsal.jar"

        If version.Equals("12.2.1.3") Then
            jar = "frmsal_12213.jar"
        End If
        If version.Equals("12.2.1.3NOCACHE") Then
            jar = "frmsal_12213_NOCACHE.jar"
        End If
        If version.Equals("12.2.1.19") Then
            jar = "frmsal_122119.jar"
        End If
        If version.Equals("14.1.2.0") Then
            jar = "frmsal_14120.jar"
        End If
        If linux Then
            jar = "linux_" & jar
        End If

        Dim base64_get As String = ""
        Dim str_return As String = ""

        Try
            ' Web entries skip the server request and take the expected marker directly.
            If url.EndsWith("(!WEB)") Then
                str_return = "QUARINO_IS_NO_1"
            Else
                Dim url_web = url.Split(slash)(0) & "//" & url.Split(slash)(2) & "/DravonexJWS/WEB_IDXL024?QUARINO=THIS_IS_QUARINO"
                Dim oWebClient As New Net.WebClient
                base64_get = oWebClient.DownloadString(url_web)

                ' Drops two characters from each end of the reply, then keeps only every second
                ' character before base64-decoding.
                base64_get = base64_get.Remove(0, 1)
                base64_get = base64_get.Remove(0, 1)

                base64_get = base64_get.Remove(base64_get.Length - 1)
                base64_get = base64_get.Remove(base64_get.Length - 1)

                ' For a length of six, j runs 5, 3, 1 and removes indexes 4, 2 and 0, which leaves
                ' the characters at 1, 3 and 5. Removing from the end keeps the earlier indexes
                ' valid.
                For j = base64_get.Length - 1 To 0 Step -2
                    base64_get = base64_get.Remove(j - 1, 1)
                Next

                Dim base64EncodedBytes As Byte() = System.Convert.FromBase64String(base64_get)
                str_return = System.Text.Encoding.UTF8.GetString(base64EncodedBytes)
            End If


        Catch ex As Exception
            ' str_return stays empty, so the check below shows the message once.
        End Try


        ' Any other decoded text, including the empty result of a failed request, shows a message
        ' in the language set by languages and leaves success False.
        If Not str_return = "QUARINO_IS_NO_1" Then
            If languages.Equals("ZH-TW") Or languages.Equals("ZH-HK") Or languages.Equals("ZH-MO") Then
                MsgBox("無法找到QuariNo系統")
            ElseIf languages.Equals("ZH-CN") Then
                MsgBox("无法找到QuariNo系统")
            Else
                MsgBox("Can't find QuariNo")
            End If
        ElseIf url.EndsWith("(!WEB)") Then
            ' The (!WEB) marker is stripped and the remaining address is handed to the shell.
            Dim url2 = url.Replace("(!WEB)", "")
            success = True
            System.Diagnostics.Process.Start(url2)
        Else
            ' The millisecond part keeps launches within the same second from sharing a file name.
            Dim timestamp As String = System.DateTime.Now.ToString("yyyyMMdd_HHmmss_fff")
            Dim logFileName As String = System.String.Format("{0}{1}.txt", LOG_FILE_PREFIX, timestamp)
            Dim fullLogPath As String = System.IO.Path.Combine(BASE_LOG_DIR, logFileName)
            If Not System.IO.Directory.Exists(BASE_LOG_DIR) Then
                System.IO.Directory.CreateDirectory(BASE_LOG_DIR)
            End If
            Try
                ' Quotes are removed so the URL cannot close the quoted -url argument early. The
                ' jar path is built from the current directory because the child's working
                ' directory is the log folder.
                Dim safeUrl As String = url.Replace("""", "")
                Dim javaPath = System.String.Format("{0}\java.exe", JavaHome)
                Dim javaArguments = System.String.Format("-jar ""{0}\{1}"" -url ""{2}"" -t 10000", System.IO.Directory.GetCurrentDirectory(), jar, safeUrl)
                Dim logWriter As New System.IO.StreamWriter(fullLogPath, False)
                logWriter.AutoFlush = True
                Dim logLock As New Object
                ' Output and error lines arrive on separate threads, and logLock keeps their
                ' writes and the final Close from overlapping.
                Dim writeLine As DataReceivedEventHandler = Sub(sender, e)
                                                                If e.Data IsNot Nothing Then
                                                                    SyncLock logLock
                                                                        logWriter.WriteLine(e.Data)
                                                                    End SyncLock
                                                                End If
                                                            End Sub
                Dim myProcess As New Process
                Dim myProcessStartInfo As New ProcessStartInfo(javaPath, javaArguments)
                myProcessStartInfo.UseShellExecute = False
                myProcessStartInfo.RedirectStandardOutput = True
                myProcessStartInfo.RedirectStandardError = True
                myProcessStartInfo.CreateNoWindow = True
                myProcessStartInfo.WindowStyle = ProcessWindowStyle.Hidden
                myProcessStartInfo.WorkingDirectory = BASE_LOG_DIR
                myProcess.StartInfo = myProcessStartInfo
                AddHandler myProcess.OutputDataReceived, writeLine
                AddHandler myProcess.ErrorDataReceived, writeLine
                AddHandler myProcess.Exited, Sub(sender, e)
                                                 ' WaitForExit without a timeout also waits for the
                                                 ' redirected streams to drain, so the last lines
                                                 ' reach the log before it is closed.
                                                 myProcess.WaitForExit()
                                                 SyncLock logLock
                                                     logWriter.Close()
                                                 End SyncLock
                                             End Sub
                Try
                    myProcess.Start()
                Catch
                    ' If java cannot start, the log is closed here and the error is rethrown to
                    ' the outer handler, which displays it.
                    logWriter.Close()
                    Throw
                End Try
                myProcess.BeginOutputReadLine()
                myProcess.BeginErrorReadLine()
                myProcess.EnableRaisingEvents = True
                ' Success means only that the process started. The method returns without waiting
                ' for the jar to finish.
                success = True

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

        ' Listeners learn the outcome only after any message box above has been dismissed.
        RaiseEvent StartStandaloneFinished(success)
    End Sub

    ''' <summary>
    ''' The caller sets these before calling: address feeds ReadEnvList, and the others feed
    ''' StartStandalone.
    ''' </summary>
    Public address As String
    Public url As String
    Public JavaHome As String
    Public version As String
    Public linux As Boolean
    Public languages As String
End Class
