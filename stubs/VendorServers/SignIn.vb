' Stands in for the vendor's sign-in service (OIDC, the client's OktaAuthority) over plain http on
' localhost: discovery, authorize (no page: it signs in the login that VENDOR_LOGIN names, default
' "several", and redirects to redirect_uri with code and state), token (RS256 access and id tokens
' that last TokenLifetime), userinfo and keys.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Text
Imports System.Web
Imports System.Web.Script.Serialization

Public Module SignIn
    Public Const Authority As String = "http://localhost:8781/oauth2/default"
    Private Const ClientID As String = "smarteye-client", ClientSecret As String = "smarteye-secret", ApiAudience As String = "api://smarteye"
    Private ReadOnly Key As New RSACryptoServiceProvider(2048)
    Private ReadOnly Codes As New Dictionary(Of String, NameValueCollection)
    Private ReadOnly Json As New JavaScriptSerializer

    Public Sub Start()
        Key.ExportParameters(False)   ' Mono makes the key on first use, which takes seconds: do it before the port opens
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:8781/")
        listener.Start()
        Dim serve As New Threading.Thread(Sub()
                                              Do
                                                  Dim context = listener.GetContext()
                                                  Try
                                                      Handle(context)
                                                  Catch ex As Exception
                                                      Console.WriteLine("sign-in: " & ex.ToString())
                                                      context.Response.StatusCode = 500
                                                  End Try
                                                  context.Response.Close()
                                              Loop
                                          End Sub) With {.IsBackground = True}
        serve.Start()
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        Dim request = context.Request
        Dim form = If(request.HttpMethod = "POST", HttpUtility.ParseQueryString(New StreamReader(request.InputStream).ReadToEnd()), New NameValueCollection(request.QueryString))
        Console.WriteLine("sign-in: " & request.HttpMethod & " " & request.Url.AbsolutePath)
        Select Case request.Url.AbsolutePath
            Case "/oauth2/default/.well-known/openid-configuration"
                Reply(context, New Dictionary(Of String, Object) From {{"issuer", Authority}, {"authorization_endpoint", Authority & "/v1/authorize"},
                    {"token_endpoint", Authority & "/v1/token"}, {"userinfo_endpoint", Authority & "/v1/userinfo"}, {"jwks_uri", Authority & "/v1/keys"},
                    {"response_types_supported", {"code"}}, {"subject_types_supported", {"public"}}, {"id_token_signing_alg_values_supported", {"RS256"}},
                    {"scopes_supported", {"openid", "profile", "email", "offline_access"}}, {"code_challenge_methods_supported", {"S256"}},
                    {"token_endpoint_auth_methods_supported", {"client_secret_basic", "client_secret_post"}}})
            Case "/oauth2/default/v1/keys"
                Dim p = Key.ExportParameters(False)
                Reply(context, New Dictionary(Of String, Object) From {{"keys", {New Dictionary(Of String, Object) From {
                    {"kty", "RSA"}, {"use", "sig"}, {"alg", "RS256"}, {"kid", "stand-in"}, {"n", Base64Url(p.Modulus)}, {"e", Base64Url(p.Exponent)}}}}})
            Case "/oauth2/default/v1/authorize"
                If form("client_id") <> ClientID OrElse form("response_type") <> "code" OrElse String.IsNullOrEmpty(form("redirect_uri")) Then
                    Reply(context, New Dictionary(Of String, Object) From {{"error", "invalid_request"}}, 400) : Return
                End If
                Dim code = Guid.NewGuid().ToString("N")
                form("login") = If(Environment.GetEnvironmentVariable("VENDOR_LOGIN"), "several")
                SyncLock Codes
                    Codes(code) = form
                End SyncLock
                context.Response.Redirect(form("redirect_uri") & "?code=" & code & "&state=" & Uri.EscapeDataString(If(form("state"), "")))
            Case "/oauth2/default/v1/token"
                Dim client = {form("client_id"), form("client_secret")}
                If request.Headers("Authorization")?.StartsWith("Basic ") Then client = Encoding.UTF8.GetString(Convert.FromBase64String(request.Headers("Authorization").Substring(6))).Split(":"c).Select(AddressOf Uri.UnescapeDataString).ToArray()
                Dim grant As NameValueCollection = Nothing
                ' A code stays redeemable until it is used, however long that takes; a standard
                ' OAuth 2.0 provider also lets authorization codes expire after a short time.
                SyncLock Codes
                    If Codes.TryGetValue(If(form("code"), ""), grant) Then Codes.Remove(form("code"))
                End SyncLock
                ' The grant_type parameter is never read, so any value, or none, is handled as an
                ' authorization-code exchange; a standard OAuth 2.0 token endpoint rejects a
                ' missing or unsupported grant_type.
                If client(0) <> ClientID OrElse client(1) <> ClientSecret OrElse grant Is Nothing OrElse form("redirect_uri") <> grant("redirect_uri") OrElse
                   (grant("code_challenge") IsNot Nothing AndAlso grant("code_challenge") <> Base64Url(SHA256.Create().ComputeHash(Encoding.ASCII.GetBytes(If(form("code_verifier"), ""))))) Then
                    Reply(context, New Dictionary(Of String, Object) From {{"error", "invalid_grant"}}, 400) : Return
                End If
                ' An id_token is returned whatever scope the authorize request asked for; under
                ' OpenID Connect one is issued only when that scope includes openid.
                Reply(context, New Dictionary(Of String, Object) From {{"token_type", "Bearer"}, {"expires_in", CLng(TokenLifetime.TotalSeconds)}, {"scope", grant("scope")},
                    {"access_token", MakeToken(grant("login"), ApiAudience, Nothing)}, {"id_token", MakeToken(grant("login"), ClientID, grant("nonce"))}})
            Case "/oauth2/default/v1/userinfo"
                Dim claims = ClaimsOf(If(request.Headers("Authorization"), "").Replace("Bearer ", ""), ApiAudience)
                If claims Is Nothing OrElse Expired(claims) Then
                    Reply(context, New Dictionary(Of String, Object) From {{"error", "invalid_token"}}, 401) : Return
                End If
                Reply(context, New Dictionary(Of String, Object) From {{"sub", claims("sub")}, {"preferred_username", claims("sub")}, {"name", claims("sub")}})
            Case Else
                ' The redirect URI itself, should a browser load it.
                Reply(context, New Dictionary(Of String, Object) From {{"error", "not_found"}}, 404)
        End Select
    End Sub

    Private Sub Reply(context As HttpListenerContext, body As Dictionary(Of String, Object), Optional status As Integer = 200)
        Dim bytes = Encoding.UTF8.GetBytes(Json.Serialize(body))
        context.Response.StatusCode = status
        context.Response.ContentType = "application/json"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Function MakeToken(login As String, audience As String, nonce As String) As String
        Dim now = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
        Dim claims As New Dictionary(Of String, Object) From {{"iss", Authority}, {"sub", login}, {"aud", audience}, {"iat", now}, {"exp", now + CLng(TokenLifetime.TotalSeconds)}}
        If nonce IsNot Nothing Then claims("nonce") = nonce
        Dim data = Base64Url(Encoding.UTF8.GetBytes(Json.Serialize(New Dictionary(Of String, Object) From {{"alg", "RS256"}, {"typ", "JWT"}, {"kid", "stand-in"}}))) & "." & Base64Url(Encoding.UTF8.GetBytes(Json.Serialize(claims)))
        Return data & "." & Base64Url(Key.SignData(Encoding.ASCII.GetBytes(data), "SHA256"))
    End Function

    ''' <summary>The claims of a token this sign-in signed for that audience, or Nothing.</summary>
    Private Function ClaimsOf(token As String, audience As String) As Dictionary(Of String, Object)
        Dim parts = If(token, "").Split("."c)
        If parts.Length <> 3 Then Return Nothing
        Try
            If Not Key.VerifyData(Encoding.ASCII.GetBytes(parts(0) & "." & parts(1)), "SHA256", FromBase64Url(parts(2))) Then Return Nothing
            Dim claims = Json.Deserialize(Of Dictionary(Of String, Object))(Encoding.UTF8.GetString(FromBase64Url(parts(1))))
            Return If(CStr(claims("aud")) = audience, claims, Nothing)
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    Private Function Expired(claims As Dictionary(Of String, Object)) As Boolean
        Return DateTimeOffset.UtcNow.ToUnixTimeSeconds() >= CLng(claims("exp"))
    End Function

    ''' <summary>The login an access token was issued to, Nothing for another token; a fault once it is past its lifetime.</summary>
    Public Function LoginNameOf(accessToken As String) As String
        Dim claims = ClaimsOf(accessToken, ApiAudience)
        If claims Is Nothing Then Return Nothing
        If Expired(claims) Then Throw New FaultException("Access token expired")
        Return CStr(claims("sub"))
    End Function

    Private Function Base64Url(bytes As Byte()) As String
        Return Convert.ToBase64String(bytes).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
    End Function

    Private Function FromBase64Url(text As String) As Byte()
        text = text.Replace("-"c, "+"c).Replace("_"c, "/"c)
        Return Convert.FromBase64String(text.PadRight(text.Length + (4 - text.Length Mod 4) Mod 4, "="c))
    End Function
End Module
