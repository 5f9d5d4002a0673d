''' <summary>
''' The program's main window. Its browser logs in to the web application with the user and
''' password that the login form left in GlobalMemory, so the user works there.
''' </summary>
Public Class MainWindow

    Private Sub MainWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GlobalMemory.postLogin(Me.GeckoWebBrowser1)
    End Sub

    ''' <summary>
    ''' Closing the main window closes the hidden login form, which shuts the servers down and ends
    ''' the program.
    ''' </summary>
    Private Sub MainWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ChurchInfoLogin.Close()
    End Sub

End Class
