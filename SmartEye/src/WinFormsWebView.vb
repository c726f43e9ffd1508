' Provides the OIDC client's browser step by showing a form that hosts a WebView2 control and
' navigating it to the sign-in start URL. A NavigationStarting handler watches for the redirect
' URI, cancels that navigation, records the full URL as a successful result and closes the form.
' If the user closes the form first, the result stays UserCancel. A semaphore released on close
' lets InvokeAsync wait until either path ends.
Imports System.Threading
Imports System.Windows.Forms
Imports IdentityModel.OidcClient.Browser
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

' Summary:
'     Browser for OIDC sign-in that hosts an embedded WebView2 control in a Windows Forms form
Public Class WinFormsWebView
    Implements IBrowser

    Private ReadOnly _formFactory As Func(Of Form)
    Private _options As BrowserOptions

    ''' <summary>
    ''' formFactory is invoked once per InvokeAsync call, and that call's Using block disposes the
    ''' form.
    ''' </summary>
    Public Sub New(formFactory As Func(Of Form))
        _formFactory = formFactory
    End Sub

    Public Sub New(title As String, width As Integer, height As Integer)
        Me.New(Function() New Form With {.Text = title, .Width = width, .Height = height, .StartPosition = FormStartPosition.CenterScreen})
    End Sub

    Private Function IsBrowserNavigatingToRedirectUri(uri As Uri) As Boolean
        Return uri.AbsoluteUri.StartsWith(_options?.EndUrl)
    End Function

    Public Async Function InvokeAsync(options As BrowserOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of BrowserResult) Implements IBrowser.InvokeAsync
        _options = options

        Dim form = _formFactory.Invoke()

        Using form
            Using webView As WebView2 = New WebView2 With {
                .Dock = DockStyle.Fill
            }

                ' Starts at zero, so WaitAsync below blocks until either the close handler or the
                ' redirect handler releases it.
                Dim browserClosedEvent = New SemaphoreSlim(0, 1)
                ' Defaults to UserCancel, so closing the window without reaching the redirect URI
                ' reports a cancellation.
                Dim result = New BrowserResult With {
                    .ResultType = BrowserResultType.UserCancel
                }

                AddHandler form.FormClosed, Sub(o, e)
                                                browserClosedEvent.Release()
                                            End Sub

                AddHandler webView.NavigationStarting, Sub(s, e)

                                                           If IsBrowserNavigatingToRedirectUri(New Uri(e.Uri)) Then
                                                               ' Cancelling stops the redirect page from loading,
                                                               ' and the response keeps the whole URI for the OIDC
                                                               ' client to parse.
                                                               e.Cancel = True
                                                               result = New BrowserResult() With {
                                                                    .ResultType = BrowserResultType.Success,
                                                                    .Response = New Uri(e.Uri).AbsoluteUri
                                                               }
                                                               browserClosedEvent.Release()
                                                               form.Close()
                                                           End If
                                                       End Sub

                Try
                    form.Controls.Add(webView)
                    webView.Show()

                    form.Show()

                    ' CoreWebView2 is not available until this initialisation completes, so the
                    ' navigation must come after it.
                    Await webView.EnsureCoreWebView2Async()
                    webView.CoreWebView2.Navigate(_options.StartUrl)

                    Await browserClosedEvent.WaitAsync()
                Finally
                    ' Runs even if initialisation or navigation throws, hiding the form and
                    ' control before the Using blocks dispose them.
                    form.Hide()
                    webView.Hide()
                End Try

                Return result

            End Using
        End Using
    End Function
End Class
