Imports System.Net.Sockets

''' <summary>
''' Shared settings, plus startup and shutdown of the bundled MySQL and Apache servers. Every path
''' is built under getSharedDataPath.
''' </summary>
Public Class GlobalMemory
    Public Shared mysql_pid As Integer
    Public Shared apache_pid As Integer

    Public Shared login_user As String = ""
    Public Shared login_password As String = ""
    Public Shared http_server_name As String = "localhost"
    ''' <summary>
    ''' Both ports are written into the config files by initConfigFile, so any change to them must
    ''' happen before that call.
    ''' </summary>
    Public Shared http_server_port As Integer = 80
    Public Shared mysql_server_port As Integer = 3306

    Public Shared Function getSharedDataPath() As String
        ' The result ends with a backslash, so callers append relative paths directly.
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Church Software\"
    End Function
    Public Shared Sub doInit()
        ' startup DB
        mysql_pid = Shell("""" + getSharedDataPath() + "Church Info\mysql\bin\mysqld-nt.exe""", AppWinStyle.Hide)
        ' startup httpd
        apache_pid = Shell("""" + getSharedDataPath() + "Church Info\apache2\bin\httpd.exe""", AppWinStyle.Hide)
        ' The fixed two-second wait lets a server that fails at once exit before the checks below.
        System.Threading.Thread.Sleep(2000)
        ' check if they were all started
        Try
            ' GetProcessById throws if no process has this id. -1 then marks the server as failed.
            System.Diagnostics.Process.GetProcessById(mysql_pid)
        Catch ex As Exception
            mysql_pid = -1
        End Try
        Try
            System.Diagnostics.Process.GetProcessById(apache_pid)
        Catch ex As Exception
            apache_pid = -1
        End Try

        Dim sError As String
        sError = ""
        If mysql_pid = -1 Then
            sError = "Unable to start: mysql"
        End If
        ' If both servers fail, the message reads "Unable to start: mysql, apache. Program will
        ' exit now!"
        If apache_pid = -1 Then
            If sError = "" Then
                sError = "Unable to start: apache"
            Else
                sError += ", apache"
            End If
        End If

        ' error checking!
        If sError <> "" Then
            sError += ". Program will exit now!"
            MsgBox(sError, MsgBoxStyle.Critical, "Error!")

            Application.Exit()
        End If

    End Sub
    ''' <summary>
    ''' First waits for MySQL to shut down, then kills any httpd or mysqld-nt processes still running
    ''' from the bundled paths.
    ''' </summary>
    Public Shared Sub doClean()
        ' shutdown mysql!
        Shell("""" + getSharedDataPath() + "Church Info\mysql\bin\mysqladmin.exe"" -u root shutdown", AppWinStyle.Hide, True)

        Dim httpdProcesses() As System.Diagnostics.Process = _
          System.Diagnostics.Process.GetProcessesByName("httpd")
        Dim httpdCntr As Integer
        For httpdCntr = 0 To httpdProcesses.Length - 1
            ' Only processes whose executable path matches the bundled one are killed, so other
            ' httpd processes keep running. A process of another account, whose path is denied, is
            ' skipped.
            Try
                If httpdProcesses(httpdCntr).MainModule.FileName.Equals(getSharedDataPath() + "Church Info\apache2\bin\httpd.exe") Then
                    httpdProcesses(httpdCntr).Kill()
                End If
            Catch ex As System.ComponentModel.Win32Exception
            End Try
        Next httpdCntr


        Dim mysqlProcesses() As System.Diagnostics.Process = _
          System.Diagnostics.Process.GetProcessesByName("mysqld-nt")
        Dim mysqlCntr As Integer
        For mysqlCntr = 0 To mysqlProcesses.Length - 1
            Try
                If mysqlProcesses(mysqlCntr).MainModule.FileName.Equals(getSharedDataPath() + "Church Info\mysql\bin\mysqld-nt.exe") Then
                    mysqlProcesses(mysqlCntr).Kill()
                End If
            Catch ex As System.ComponentModel.Win32Exception
            End Try
        Next mysqlCntr

    End Sub


    Public Shared Sub initXULRunner()
        Skybound.Gecko.Xpcom.Initialize(GlobalMemory.getSharedDataPath() + "xulrunner")
        Skybound.Gecko.Xpcom.ProfileDirectory = GlobalMemory.getSharedDataPath() + "xulrunner/profile"
    End Sub

    ''' <summary>
    ''' Each config file is rebuilt from its ".smarty" template on every start, so manual edits to
    ''' my.ini, httpd.conf or php.ini are overwritten.
    ''' </summary>
    Public Shared Sub initConfigFile()
        ' set up mysql config file
        Dim mysql_my_ini As String = getSharedDataPath() + "Church Info\mysql\my.ini"
        Dim mysql_sr As System.IO.StreamReader
        mysql_sr = New System.IO.StreamReader(mysql_my_ini + ".smarty")
        Dim mysql_str As String
        mysql_str = mysql_sr.ReadToEnd
        mysql_sr.Close()

        ' MySQL and Apache get the path with forward slashes, for example "\" becomes "/". PHP
        ' gets the native backslash path through @PATH_WS@.
        mysql_str = mysql_str.Replace("@PATH_LS@", getSharedDataPath.Replace("\", "/"))
        mysql_str = mysql_str.Replace("@MYSQL_PORT@", mysql_server_port.ToString)

        Dim mysql_sw As System.IO.StreamWriter
        mysql_sw = New System.IO.StreamWriter(mysql_my_ini)

        mysql_sw.Write(mysql_str)
        mysql_sw.Close()


        ' set up apache config file
        Dim httpd_conf As String = getSharedDataPath() + "Church Info\apache2\conf\httpd.conf"
        Dim httpdsr As System.IO.StreamReader
        httpdsr = New System.IO.StreamReader(httpd_conf + ".smarty")
        Dim httpd_str As String
        httpd_str = httpdsr.ReadToEnd
        httpdsr.Close()

        httpd_str = httpd_str.Replace("@PATH_LS@", getSharedDataPath.Replace("\", "/"))
        httpd_str = httpd_str.Replace("@HTTP_PORT@", http_server_port.ToString)

        Dim httpsw As System.IO.StreamWriter
        httpsw = New System.IO.StreamWriter(httpd_conf)

        httpsw.Write(httpd_str)
        httpsw.Close()

        ' set up php config file
        Dim php_ini As String = getSharedDataPath() + "Church Info\php5\php.ini"
        Dim phpsr As System.IO.StreamReader
        phpsr = New System.IO.StreamReader(php_ini + ".smarty")
        Dim php_str As String
        php_str = phpsr.ReadToEnd
        phpsr.Close()

        php_str = php_str.Replace("@PATH_WS@", getSharedDataPath())

        Dim phpsw As System.IO.StreamWriter
        phpsw = New System.IO.StreamWriter(php_ini)

        phpsw.Write(php_str)
        phpsw.Close()

    End Sub

    ''' <summary>
    ''' Posts login_user and login_password to the web application's Default.php in the given
    ''' browser. The login form and MainWindow both log in through it.
    ''' </summary>
    Public Shared Sub postLogin(ByVal browser As GeckoWebBrowser)
        Dim postData As Byte()
        ' Both values are percent-escaped so that an "&" or "=" in a value cannot split the form
        ' fields. For example, "a&b" is sent as "a%26b". The escaped text is plain ASCII.
        postData = Encoding.ASCII.GetBytes("User=" + Uri.EscapeDataString(GlobalMemory.login_user) + "&Password=" + Uri.EscapeDataString(GlobalMemory.login_password))

        Dim additionalHeaders As String
        additionalHeaders = "Content-Type: application/x-www-form-urlencoded" + vbCrLf + _
            "Content-Length: " + postData.Length.ToString() + vbCrLf


        browser.Navigate("http://" + GlobalMemory.http_server_name + ":" + GlobalMemory.http_server_port.ToString() + "/churchinfo/Default.php", _
                GeckoLoadFlags.None, Nothing, postData, _
                additionalHeaders)
    End Sub

    Public Shared Sub setHttpPort()
        Dim port_start As Integer = 8080
        ' Takes the first port from 8080 to 8100 that refuses a connection. If none refuses,
        ' http_server_port keeps its earlier value.
        For port_start = 8080 To 8100
            Try
                Dim client As New TcpClient("127.0.0.1", port_start)
                ' if we got this far, port is in use, try next one
                client.Close()
                Continue For
            Catch err As SocketException
                If err.SocketErrorCode = SocketError.ConnectionRefused Then
                    ' Connection refused, no listening process, port available
                    GlobalMemory.http_server_port = port_start
                    Exit For
                Else
                    ' any other socket error, try next one
                    Continue For
                End If
            End Try
        Next
    End Sub
    Public Shared Sub setMysqlPort()
        Dim port_start As Integer = 3306
        ' Same search over ports 3306 to 3326. If none refuses, mysql_server_port is left
        ' unchanged.
        For port_start = 3306 To 3326
            Try
                Dim client As New TcpClient("127.0.0.1", port_start)
                ' if we got this far, port is in use, try next one
                client.Close()
                Continue For
            Catch err As SocketException
                If err.SocketErrorCode = SocketError.ConnectionRefused Then
                    ' Connection refused, no listening process, port available
                    GlobalMemory.mysql_server_port = port_start
                    Exit For
                Else
                    ' any other socket error, try next one
                    Continue For
                End If
            End Try
        Next
    End Sub


End Class
