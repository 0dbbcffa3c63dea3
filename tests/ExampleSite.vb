''' <summary>
''' Serves the example page with the start script and opens it in headless Chromium, for the tests
''' of one class.
''' </summary>
Public Class ExampleSite
    Implements IDisposable

    ''' <summary>
    ''' The port is both given to the start script and built into Address, so the two always agree.
    ''' </summary>
    Private Const Port As String = "8090"
    Public Const Address As String = "http://127.0.0.1:" & Port & "/"

    Private ReadOnly server As Process
    Public ReadOnly Driver As ChromeDriver

    Public Sub New()
        ' The start script is looked for four directories above the test build output.
        Dim root As String = IO.Path.GetFullPath(IO.Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        Dim startInfo As New ProcessStartInfo("bash", IO.Path.Combine(root, "start.sh"))
        ' The port goes to the script through its environment, so the server can listen where
        ' Address points.
        startInfo.Environment("PORT") = Port
        server = Process.Start(startInfo)

        ' The first request waits for ASP.NET to compile the page and the control.
        Using client As New Net.Http.HttpClient() With {.Timeout = TimeSpan.FromMinutes(2)}
            ' The deadline bounds the whole wait at three minutes, while any single request may
            ' take up to two.
            Dim deadline As DateTime = DateTime.Now.AddMinutes(3)
            Do
                Try
                    ' Any success status ends the wait; a refused connection or a timed-out
                    ' request reaches .Result as an AggregateException, which is swallowed so the
                    ' loop tries again.
                    If client.GetAsync(Address).Result.IsSuccessStatusCode Then Exit Do
                Catch ex As AggregateException
                End Try
                ' A server process that has exited ends the wait at once instead of at the
                ' deadline.
                If DateTime.Now > deadline OrElse server.HasExited Then Throw New TimeoutException("The example did not start at " & Address)
                Threading.Thread.Sleep(500)
            Loop
        End Using

        Dim options As New ChromeOptions() With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run",
                             "--disable-background-networking", "--disable-component-update", "--disable-sync")
        Driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The browser is closed before the server, so its last requests still find the server
        ' running.
        Driver.Quit()
        ' The kill command sends SIGTERM to the bash process, and the wait after it allows up to
        ' ten seconds for that process to exit.
        Process.Start("kill", "-TERM " & server.Id).WaitForExit()
        server.WaitForExit(10000)
    End Sub
End Class
