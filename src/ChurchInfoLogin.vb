' Logs the user into the bundled web application through a hidden Gecko browser before opening
' MainWindow. The constructor starts XULRunner and writes the server config files, and Load then
' starts the servers that read them. OK posts the typed credentials, and DocumentCompleted decides
' the outcome from the URL the browser lands on. On success it first navigates to the log-off
' page, and that page's completion hides this form and shows MainWindow. Closing the form shuts
' the servers down.
Imports System.Threading
Imports System.Text
Imports Skybound.Gecko

Imports System.Net.Sockets
Imports System.Xml.Serialization

Public Class ChurchInfoLogin
    ''' <summary>
    ''' Set when the landing URL shows the login was accepted, and read on the next completed page,
    ''' the log-off page, to open MainWindow.
    ''' </summary>
    Dim success As Boolean = False
    ''' <summary>
    ''' True only from an OK click until the first non-blank page completes, so page loads that no
    ''' login started are ignored.
    ''' </summary>
    Dim login_check As Boolean = False
    Public Sub New()
        InitializeComponent()
        ' initialize XULRunner
        GlobalMemory.initXULRunner()
        ' Runs in the constructor, so the config files are written before Load's doInit starts the
        ' servers that read them.
        GlobalMemory.initConfigFile()
    End Sub
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.UsernameTextBox.Enabled = False
        Me.PasswordTextBox.Enabled = False
        Me.OK.Enabled = False

        Me.login_check = True

        StatusBar.Text = "Checking User/Password"
        StatusBar.Image = My.Resources.status_loading
        StatusStrip1.Refresh()
        GlobalMemory.login_user = Me.UsernameTextBox.Text
        GlobalMemory.login_password = Me.PasswordTextBox.Text

        ' postLogin reads login_user and login_password, so they must be set before this call.
        GlobalMemory.postLogin(Me.GeckoWebBrowser1)
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ChurchInfoLogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GlobalMemory.doClean()
    End Sub

    Private Sub ChurchInfoLogin_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Diagnostics.Process.Start("http://www.helpdesk.example/")
    End Sub

    Private Sub ChurchInfoLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GlobalMemory.doInit()
    End Sub

    Private Sub GeckoWebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeckoWebBrowser1.DocumentCompleted
        ' The blank start page is skipped so it isn't judged as a login result.
        If (Me.GeckoWebBrowser1.Url.ToString = "about:blank") Then
            Return
        End If
        If (success = True) Then
            StatusBar.Text = "Login Successful"
            StatusBar.Image = My.Resources.status_ok
            StatusStrip1.Refresh()
            Thread.Sleep(250)
            success = False
            login_check = False

            Me.Hide()


            ' The credentials stay in GlobalMemory after the text boxes are cleared, so MainWindow
            ' can log in again through postLogin.
            GlobalMemory.login_user = Me.UsernameTextBox.Text
            GlobalMemory.login_password = Me.PasswordTextBox.Text
            Me.UsernameTextBox.Text = ""
            Me.PasswordTextBox.Text = ""

            StatusBar.Text = "Please enter User/Password"
            StatusBar.Image = Nothing


            MainWindow.Show()
        Else
            If (login_check = True) Then
                ' enable all fields for reinput
                Me.UsernameTextBox.Enabled = True
                Me.PasswordTextBox.Enabled = True
                Me.OK.Enabled = True

                Me.login_check = False
                Dim churchinfo_url As String = "http://" + GlobalMemory.http_server_name + ":" + GlobalMemory.http_server_port.ToString() + "/churchinfo/"
                If (GlobalMemory.http_server_port = 80) Then
                    churchinfo_url = "http://" + GlobalMemory.http_server_name + "/churchinfo/"
                End If
                ' Landing back on Default.php means the login was rejected.
                If (Me.GeckoWebBrowser1.Url.ToString.Equals(churchinfo_url + "Default.php")) Then
                    ' no login yet, url is wrong or password is wrong
                    success = False
                    StatusBar.Text = "Invalid login/password"
                    StatusBar.Image = My.Resources.status_error
                    StatusStrip1.Refresh()
                    Thread.Sleep(1000)
                    Me.UsernameTextBox.Text = ""
                    Me.PasswordTextBox.Text = ""
                ElseIf (Me.GeckoWebBrowser1.Url.ToString.Equals(churchinfo_url + "Menu.php") Or _
                    Me.GeckoWebBrowser1.Url.ToString.Equals(churchinfo_url + "UserPasswordChange.php?PersonID=1")) Then
                    success = True
                    ' When this log-off page completes, the handler runs again with success still
                    ' True and opens MainWindow.
                    Me.GeckoWebBrowser1.Navigate("http://" + GlobalMemory.http_server_name + ":" + GlobalMemory.http_server_port.ToString() + "/churchinfo/Default.php?Logoff=True")
                Else
                    success = False
                    StatusBar.Text = "Error starting application!"
                    StatusBar.Image = My.Resources.status_error
                    StatusStrip1.Refresh()
                    Thread.Sleep(1000)
                End If
            End If
        End If
    End Sub

End Class
