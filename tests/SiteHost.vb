''' <summary>
''' Serves a copy of the built site with the repository's start command (fastcgi-mono-server4
''' behind nginx) on free loopback ports, over a new database made from the schema and
''' test-data.sql. Disposing stops both servers and removes the copy.
''' </summary>
Public Class SiteHost
    Implements IDisposable

    ''' <summary>
    ''' Holds the nginx address on loopback; it is assigned only after both ports are picked, so the
    ''' start command gets the same port the tests use.
    ''' </summary>
    Public ReadOnly BaseUrl As String
    Public ReadOnly Database As String
    Private ReadOnly _webRoot As String
    Private ReadOnly _start As Process

    Public Sub New()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs from the test binary folder to the first ancestor holding the start script.
        ' TrimEnd is needed because BaseDirectory ends in a slash, and GetDirectoryName of "/a/b/"
        ' returns "/a/b" instead of moving up.
        Do Until File.Exists(Path.Combine(repo, "start"))
            repo = Path.GetDirectoryName(repo.TrimEnd("/"c))
        Loop
        Dim src As String = Path.Combine(repo, "src")
        ' A fresh GUID folder per host keeps hosts that run at the same time from sharing files or
        ' a database.
        _webRoot = Path.Combine(Path.GetTempPath(), "opening-stock-" & Guid.NewGuid().ToString("N"))
        For Each folder In {"bin", "PharmacyStore"}
            Directory.CreateDirectory(Path.Combine(_webRoot, folder))
            ' Only the top-level files of each folder are copied; subfolders are not.
            For Each item In Directory.GetFiles(Path.Combine(src, folder))
                File.Copy(item, Path.Combine(_webRoot, folder, Path.GetFileName(item)))
            Next
        Next
        File.Copy(Path.Combine(src, "web.config"), Path.Combine(_webRoot, "web.config"))
        File.Copy(Path.Combine(src, "PrecompiledApp.config"), Path.Combine(_webRoot, "PrecompiledApp.config"))
        Directory.CreateDirectory(Path.Combine(_webRoot, "App_Data"))
        Database = Path.Combine(_webRoot, "App_Data", "PharmacyStore.db")
        ' The schema and test data run as one batch against a new file, so Database must already
        ' be set here.
        Execute(File.ReadAllText(Path.Combine(src, "App_Data", "PharmacyStore.sql")) & File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test-data.sql")))

        ' One port is for nginx and the other is for the FastCGI server behind it.
        Dim port As Integer = FreePort(), fastCgiPort As Integer = FreePort()
        BaseUrl = "http://127.0.0.1:" & port
        Dim info As New ProcessStartInfo("bash", Path.Combine(repo, "start")) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("PORT") = port.ToString()
        info.EnvironmentVariables("FCGI_PORT") = fastCgiPort.ToString()
        info.EnvironmentVariables("WEBROOT") = _webRoot
        _start = Process.Start(info)
        Using client As New HttpClient()
            ' This polls for up to about a minute (120 × 500 ms). A refused connection surfaces
            ' through .Result as an AggregateException and is ignored, so the loop retries.
            For attempt = 1 To 120
                Try
                    If client.GetAsync(BaseUrl & "/SignIn.ashx").Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        ' On timeout, this cleans up itself because the caller never gets an instance to dispose.
        Dispose()
        Throw New TimeoutException("The site did not start at " & BaseUrl)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Port 0 lets the operating system choose a free port. The listener is then stopped so a
        ' server can bind that port.
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Public Sub Execute(ByVal sql As String)
        ' Each call opens and closes its own connection, so nothing holds the database file when
        ' Dispose deletes the folder.
        Using con As New SqliteConnection("Data Source=" & Database), cmd As New SqliteCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row, Nothing when there is none.</summary>
    Public Function Scalar(ByVal sql As String) As Object
        Using con As New SqliteConnection("Data Source=" & Database), cmd As New SqliteCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The start command stops both servers when it is sent SIGTERM.
        Process.Start("kill", "-TERM " & _start.Id).WaitForExit()
        ' This waits for the script to finish stopping the servers before the folder they use is
        ' deleted.
        _start.WaitForExit(20000)
        Directory.Delete(_webRoot, True)
    End Sub
End Class
