Imports FunctionDrawer

''' <summary>
''' Tests that the program starts the update component when an HTTP server offers a newer version,
''' and that it tells the user when no server answers. A local HttpListener serves the version file,
''' and the update component writes its arguments to a file that the tests poll. Both tests drive
''' the main window through UI.OnMain on the UI thread. The first test writes settings.txt before
''' start so the update URL and automatic updating are set, then removes it. The second test points
''' the URL at a port with no listener and reads the message box text.
''' </summary>
Public Class UpdateTests
    Private Shared ReadOnly SettingsFile As String = IO.Path.Combine(Application.StartupPath, "settings.txt")
    Private Shared ReadOnly ArgumentsFile As String = IO.Path.Combine(Application.StartupPath, "update", "arguments.txt")

    ''' <summary>A free port on this machine with nothing listening on it.</summary>
    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system choose a free port; stopping the listener leaves the port with
        ' nothing listening on it.
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        FreePort = CType(L.LocalEndpoint, Net.IPEndPoint).Port
        L.Stop()
    End Function

    ''' <summary>Waits for the update component's stand-in to report its arguments.</summary>
    Private Shared Function ReportedArguments() As String()
        ' Polls up to 200 times at 50 ms each, about ten seconds, then gives up with Nothing.
        For I As Integer = 1 To 200
            If IO.File.Exists(ArgumentsFile) Then
                Try
                    ' A file read while the stand-in still writes it is read again.
                    ReportedArguments = IO.File.ReadAllLines(ArgumentsFile)
                    ' Six lines are three flag and value pairs; the file is deleted so the next
                    ' call waits for a new report.
                    If ReportedArguments.Length = 6 Then
                        IO.File.Delete(ArgumentsFile)
                        Exit Function
                    End If
                Catch ex As IO.IOException
                End Try
            End If
            Threading.Thread.Sleep(50)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub NewerVersionOnTheServerStartsTheUpdateComponentAtStartAndFromTheMenu()
        Dim Port As Integer = FreePort()
        Dim Server As New Net.HttpListener()
        Server.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Server.Start()
        Threading.Tasks.Task.Run(
            Sub()
                While Server.IsListening
                    Try
                        Dim C As Net.HttpListenerContext = Server.GetContext()
                        ' Only /version.txt has a body, "99.1" and a line feed; any other path
                        ' gets an empty body and status 404.
                        Dim Body As Byte() = Text.Encoding.ASCII.GetBytes(If(C.Request.Url.AbsolutePath = "/version.txt", "99.1" & vbLf, ""))
                        If Body.Length = 0 Then C.Response.StatusCode = 404
                        ' A kept connection can be dropped just as the next check reuses it.
                        C.Response.KeepAlive = False
                        C.Response.OutputStream.Write(Body, 0, Body.Length)
                        C.Response.Close()
                    Catch ex As Exception
                    End Try
                End While
            End Sub)
        ' Clears a report left by an earlier run, so an old report cannot be read as a new one.
        IO.File.Delete(ArgumentsFile)
        IO.File.WriteAllLines(SettingsFile, {"UpdateURL=http://127.0.0.1:" & Port & "/", "AutoUpdate=True"})
        Dim AtStart As String() = Nothing, FromMenu As String() = Nothing
        Try
            UI.OnMain(Sub(F)
                          AtStart = ReportedArguments()
                          F.tsmUpdate.PerformClick()
                          FromMenu = ReportedArguments()
                      End Sub)
        Finally
            Server.Stop()
            Settings.AutoUpdate = False
            IO.File.Delete(SettingsFile)
        End Try
        Dim StartupPath As String = Application.StartupPath
        ' The version comes from the served file; -replace is True for the check at start and
        ' False for the check from the menu.
        Assert.Equal({"-version", "99.1", "-path", StartupPath, "-replace", "True"}, AtStart)
        Assert.Equal({"-version", "99.1", "-path", StartupPath, "-replace", "False"}, FromMenu)
    End Sub

    <Fact>
    Public Sub NoServerTellsTheUserNoInternet()
        IO.File.Delete(ArgumentsFile)
        Dim Message As String = Nothing
        UI.OnMain(Sub(F)
                      ' Nothing listens on this port, so the check from the menu cannot reach a
                      ' server.
                      Settings.UpdateURL = "http://127.0.0.1:" & FreePort() & "/"
                      UI.WithDialog(Of Form)(Sub() F.tsmUpdate.PerformClick(), Sub(Box) Message = CStr(UI.Field(Box, "msgbox_text")))
                  End Sub)
        Assert.Equal(app.Resources.GetString("NoInternet"), Message)
        ' No update component ran, since it would have written the arguments file.
        Assert.False(IO.File.Exists(ArgumentsFile))
    End Sub
End Class
