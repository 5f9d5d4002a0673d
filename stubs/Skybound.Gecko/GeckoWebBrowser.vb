' Stand-in for the GeckoFX browser control over XULRunner (Skybound.Gecko). It renders no HTML:
' it loads pages for real over HTTP, follows redirects, keeps cookies for the control's life and
' shows the loaded page's text plainly.

Namespace Skybound.Gecko

    ''' <summary>
    ''' Start-up of the browser engine. The stand-in has no engine, so there is nothing to load.
    ''' </summary>
    Public Class Xpcom
        Public Shared Property ProfileDirectory As String

        Public Shared Sub Initialize(ByVal binDirectory As String)
        End Sub
    End Class

    Public Enum GeckoLoadFlags
        None = 0
    End Enum

    ''' <summary>
    ''' Loads a page on a worker thread, then sets Url to the address it landed on and raises
    ''' DocumentCompleted on the control's thread.
    ''' </summary>
    Public Class GeckoWebBrowser
        Inherits Control

        Public Event DocumentCompleted As EventHandler

        Private ReadOnly cookies As New CookieContainer()
        Private ReadOnly page As New TextBox()
        Private m_url As New Uri("about:blank")

        Public Sub New()
            page.Multiline = True
            page.ReadOnly = True
            page.ScrollBars = ScrollBars.Vertical
            page.Dock = DockStyle.Fill
            Controls.Add(page)
        End Sub

        Public ReadOnly Property Url() As Uri
            Get
                Return m_url
            End Get
        End Property

        Public Sub Navigate(ByVal url As String)
            Navigate(url, GeckoLoadFlags.None, Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Sends postData as a POST with the given headers ("Name: value" lines) where postData is
        ''' given, a GET otherwise.
        ''' </summary>
        Public Sub Navigate(ByVal url As String, ByVal loadFlags As GeckoLoadFlags, ByVal referrer As String, _
                ByVal postData As Byte(), ByVal headers As String)
            If Not IsHandleCreated Then CreateHandle()
            ThreadPool.QueueUserWorkItem(Sub(state) Load(url, postData, headers))
        End Sub

        Private Sub Load(ByVal url As String, ByVal postData As Byte(), ByVal headers As String)
            Dim landed As Uri
            Dim text As String
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.CookieContainer = cookies
                For Each line As String In If(headers, "").Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim colon As Integer = line.IndexOf(":"c)
                    Dim name As String = line.Substring(0, colon).Trim()
                    Dim value As String = line.Substring(colon + 1).Trim()
                    Select Case name.ToLowerInvariant()
                        Case "content-type" : request.ContentType = value
                        Case "content-length" : request.ContentLength = CLng(value)
                        Case Else : request.Headers(name) = value
                    End Select
                Next
                If postData IsNot Nothing Then
                    request.Method = "POST"
                    Using body As Stream = request.GetRequestStream()
                        body.Write(postData, 0, postData.Length)
                    End Using
                End If
                Dim response As WebResponse
                Try
                    response = request.GetResponse()
                Catch ex As WebException When ex.Response IsNot Nothing
                    response = ex.Response
                End Try
                Using response
                    landed = response.ResponseUri
                    Using reader As New StreamReader(response.GetResponseStream())
                        text = WebUtility.HtmlDecode(Regex.Replace(reader.ReadToEnd(), "<[^>]*>", ""))
                    End Using
                End Using
            Catch ex As WebException
                ' No answer at all: the load ends on an error page.
                landed = New Uri("about:neterror")
                text = ex.Message
            End Try
            BeginInvoke(New MethodInvoker(Sub() Complete(landed, text)))
        End Sub

        Private Sub Complete(ByVal landed As Uri, ByVal text As String)
            m_url = landed
            page.Text = text.Trim()
            RaiseEvent DocumentCompleted(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
