' Stand-in for the WebView2 WinForms control and its CoreWebView2 (the WebView2 runtime is
' Windows-only). It has only what the client's WinFormsWebView calls. Navigation fetches the URL
' over HTTP, raises NavigationStarting for it and for each redirect it follows (a handler stops it
' by setting Cancel), and shows the final page's text in the control.
Imports System.IO
Imports System.Net
Imports System.Threading.Tasks
Imports System.Windows.Forms

Namespace WinForms

    Public Class WebView2
        Inherits Control

        Private ReadOnly page As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}

        Public Event NavigationStarting As EventHandler(Of Core.CoreWebView2NavigationStartingEventArgs)

        Public Sub New()
            Controls.Add(page)
        End Sub

        ''' <summary>Nothing until EnsureCoreWebView2Async has completed.</summary>
        Public ReadOnly Property CoreWebView2 As Core.CoreWebView2

        Public Function EnsureCoreWebView2Async() As Task
            If _CoreWebView2 Is Nothing Then _CoreWebView2 = New Core.CoreWebView2(Me)
            Return Task.FromResult(True)
        End Function

        ''' <summary>Raises NavigationStarting and answers whether a handler cancelled the navigation.</summary>
        Friend Function RaiseNavigationStarting(uri As String) As Boolean
            Dim e As New Core.CoreWebView2NavigationStartingEventArgs(uri)
            RaiseEvent NavigationStarting(Me, e)
            Return e.Cancel
        End Function

        Friend Sub ShowPage(text As String)
            page.Text = text
        End Sub

    End Class

End Namespace

Namespace Core

    Public Class CoreWebView2NavigationStartingEventArgs
        Inherits EventArgs

        Public ReadOnly Property Uri As String
        Public Property Cancel As Boolean

        Public Sub New(uri As String)
            _Uri = uri
        End Sub
    End Class

    Public Class CoreWebView2

        Private Const MaximumRedirects As Integer = 20
        Private ReadOnly view As WinForms.WebView2
        Private ReadOnly cookies As New CookieContainer

        Friend Sub New(view As WinForms.WebView2)
            Me.view = view
        End Sub

        ''' <summary>Returns at once; the navigation goes on, raising its events on the caller's thread.</summary>
        Public Sub Navigate(uri As String)
            Dim navigation As Task = NavigateAsync(New Uri(uri))
        End Sub

        Private Async Function NavigateAsync(address As Uri) As Task
            For redirects As Integer = 0 To MaximumRedirects
                If view.RaiseNavigationStarting(address.AbsoluteUri) Then Return
                Dim request As HttpWebRequest = CType(WebRequest.Create(address), HttpWebRequest)
                request.AllowAutoRedirect = False
                request.CookieContainer = cookies
                Dim response As HttpWebResponse
                Try
                    response = CType(Await request.GetResponseAsync(), HttpWebResponse)
                Catch ex As WebException When ex.Response IsNot Nothing
                    response = CType(ex.Response, HttpWebResponse)
                Catch ex As WebException
                    view.ShowPage(address.AbsoluteUri & vbCrLf & ex.Message)
                    Return
                End Try
                Using response
                    Dim location As String = response.Headers("Location")
                    If CInt(response.StatusCode) >= 300 AndAlso CInt(response.StatusCode) < 400 AndAlso location IsNot Nothing Then
                        address = New Uri(address, location)
                    Else
                        Using reader As New StreamReader(response.GetResponseStream())
                            view.ShowPage(Await reader.ReadToEndAsync())
                        End Using
                        Return
                    End If
                End Using
            Next
            view.ShowPage("Too many redirects: " & address.AbsoluteUri)
        End Function

    End Class

End Namespace
