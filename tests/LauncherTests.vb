''' <summary>
''' The launcher's jobs, run through its own forms under an X display, against the bundle that
''' stubs/install.sh lays out.
''' </summary>
Public Class LauncherTests
    Implements IDisposable

    ''' <summary>
    ''' Set only by Start; Dispose uses a Nothing value to tell that no servers were started.
    ''' </summary>
    Private login As ChurchInfoLogin

    ''' <summary>
    ''' True when nothing accepts a TCP connection on the loopback port, which the tests read as the
    ''' port being free or a server being down.
    ''' </summary>
    Private Shared Function Refuses(ByVal port As Integer) As Boolean
        Try
            Using client As New TcpClient("127.0.0.1", port)
            End Using
            Return False
        Catch ex As SocketException
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Pumps the form's messages until the condition holds or 30 seconds have passed.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' Application.DoEvents lets posted calls such as the browser's BeginInvoke of Complete run
        ' on this thread while the test waits; if time runs out, the final assert fails the test.
        Dim deadline As Date = Date.Now.AddSeconds(30)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' Starts the program as MyApplication does: ports first, then the login form, shown.
    ''' </summary>
    Private Sub Start()
        GlobalMemory.setHttpPort()
        GlobalMemory.setMysqlPort()
        ' Uses the same default instance that MainWindow_FormClosed closes through
        ' ChurchInfoLogin.
        login = Global.ChurchInfo.My.MyProject.Forms.ChurchInfoLogin
        login.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes what a test left open and waits until MariaDB's port closes, so the next start can
    ''' take its data. Apache would only end with the test run, so it is stopped here, as doClean
    ''' does on Windows.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If login Is Nothing Then Return
        ' The array is a copy because closing forms changes Application.OpenForms during the loop.
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not window.IsDisposed Then window.Close()
        Next
        WaitFor(Function() Refuses(GlobalMemory.mysql_server_port))
        ' Apache is stopped by the process id in its pid file, then the test waits for its port to
        ' stop accepting connections too.
        Dim apache As String = File.ReadAllText(GlobalMemory.getSharedDataPath() + "Church Info\apache2\logs\httpd.pid")
        Diagnostics.Process.Start("kill", apache.Trim()).WaitForExit()
        WaitFor(Function() Refuses(GlobalMemory.http_server_port))
    End Sub

    Private Sub Submit(ByVal user As String, ByVal password As String)
        login.UsernameTextBox.Text = user
        login.PasswordTextBox.Text = password
        login.OK.PerformClick()
    End Sub

    <Fact>
    Public Sub PortChoiceTakesTheFirstPortThatRefuses()
        ' The same check runs for the HTTP port chooser from 8080 and the MariaDB one from 3306.
        For Each first As Integer In New Integer() {8080, 3306}
            Dim listener As New TcpListener(IPAddress.Loopback, first)
            ' A free first port is taken here so the chooser has to skip it; a port already in use
            ' stays as it is.
            If Refuses(first) Then listener.Start()
            If first = 8080 Then GlobalMemory.setHttpPort() Else GlobalMemory.setMysqlPort()
            Dim chosen As Integer = If(first = 8080, GlobalMemory.http_server_port, GlobalMemory.mysql_server_port)
            listener.Stop()
            ' Chosen must be free, and every port between it and first must be in use, so it is
            ' the first free port after first, at most 20 ports on.
            Assert.InRange(chosen, first + 1, first + 20)
            Assert.True(Refuses(chosen))
            For port As Integer = first + 1 To chosen - 1
                Assert.False(Refuses(port))
            Next
        Next
    End Sub

    <Fact>
    Public Sub StartWritesTheConfigFilesAndStartsBothServers()
        Start()
        Dim folder As String = GlobalMemory.getSharedDataPath() + "Church Info\"
        Assert.True(login.Visible)
        Assert.Contains("port=" & GlobalMemory.mysql_server_port, File.ReadAllText(folder + "mysql\my.ini"))
        Assert.Contains("Listen " & GlobalMemory.http_server_port, File.ReadAllText(folder + "apache2\conf\httpd.conf"))
        Assert.DoesNotContain("@PATH_WS@", File.ReadAllText(folder + "php5\php.ini"))
        Assert.False(Refuses(GlobalMemory.mysql_server_port))
        Assert.False(Refuses(GlobalMemory.http_server_port))
    End Sub

    <Fact>
    Public Sub ClosingTheLoginFormShutsMariaDbDown()
        Start()
        login.Close()
        ' Checks that the MariaDB process has already exited by the time Close returns.
        Assert.True(Diagnostics.Process.GetProcessById(GlobalMemory.mysql_pid).HasExited)
    End Sub

    <Fact>
    Public Sub LoginOpensTheMainWindowOnTheMenu()
        Start()
        Submit("clerk", "clerk-pass")
        Dim main As MainWindow = Global.ChurchInfo.My.MyProject.Forms.MainWindow
        ' Url changes only in Complete, so this waits for a finished load whose path ends with
        ' Menu.php.
        WaitFor(Function() main.Visible AndAlso main.GeckoWebBrowser1.Url.AbsolutePath.EndsWith("/churchinfo/Menu.php"))
        Assert.False(login.Visible)
        main.Close()
        ' Closing the main window has to close the hidden login form, and closing a shown modeless
        ' form disposes it.
        Assert.True(login.IsDisposed)
    End Sub

    <Fact>
    Public Sub FirstLoginOfTheAdministratorLandsOnThePasswordChange()
        Start()
        Submit("admin", "first-start")
        WaitFor(Function() Not login.Visible)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Start()
        Submit("clerk", "wrong")
        ' Waits for OK to be enabled again, which marks the failed login as handled.
        WaitFor(Function() login.OK.Enabled)
        Assert.Equal("Invalid login/password", login.StatusBar.Text)
        ' The concatenation is empty only if both boxes were cleared.
        Assert.Equal("", login.UsernameTextBox.Text & login.PasswordTextBox.Text)
        Assert.True(login.UsernameTextBox.Enabled AndAlso login.PasswordTextBox.Enabled)
    End Sub

    <Fact>
    Public Sub AnyOtherLandingPageIsAnError()
        Start()
        Submit("newcomer", "newcomer-pass")
        WaitFor(Function() login.OK.Enabled)
        Assert.Equal("Error starting application!", login.StatusBar.Text)
        Assert.True(login.Visible)
    End Sub

End Class
