' Stands in for the vendor's FTPS upload server (ftp.example:990, explicit TLS) that VideoFile.Upload
' sends videos to with FluentFTP: AUTH TLS, user SystemID / password EntryID of an entry created
' through the API, PBSZ, PROT P, passive data connections over TLS, STOR and the checks FluentFTP
' makes (SIZE, XMD5); the file is stored for that entry under StateFolder.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

Public Module FtpsServer
    Private certificate As X509Certificate2

    Public Sub Start(certificateFile As String)
        certificate = New X509Certificate2(certificateFile, "")
        Dim listener As New TcpListener(IPAddress.Loopback, 990)
        listener.Start()
        Dim accept As New Threading.Thread(Sub()
                                               Do
                                                   Dim client = listener.AcceptTcpClient()
                                                   Dim session As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
                                                   session.Start()
                                               Loop
                                           End Sub) With {.IsBackground = True}
        accept.Start()
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim stream As Stream = client.GetStream(), reader As New StreamReader(stream), user As String = Nothing
        Dim entry As StoredEntry = Nothing, protect As Boolean = False, passive As TcpListener = Nothing
        Dim reply = Sub(text As String)
                        Dim bytes = System.Text.Encoding.UTF8.GetBytes(text & vbCrLf)
                        stream.Write(bytes, 0, bytes.Length)
                        stream.Flush()
                    End Sub
        Try
            reply("220 ftp.example stand-in ready")
            Do
                Dim line = reader.ReadLine()
                If line Is Nothing Then Exit Do
                Dim verb = line.Split(" "c)(0).ToUpperInvariant(), arg = If(line.Contains(" "), line.Substring(line.IndexOf(" "c) + 1), "")
                Console.WriteLine("ftps: " & If(verb = "PASS", "PASS ***", line))
                Dim fileName = StateFolder & "received/" & If(entry?.Entry.EntryID, "") & "/" & Path.GetFileName(arg)
                If entry Is Nothing AndAlso Not {"AUTH", "USER", "PASS", "PBSZ", "PROT", "FEAT", "SYST", "OPTS", "QUIT"}.Contains(verb) Then verb = "NOT LOGGED IN"
                Select Case verb
                    Case "AUTH"
                        reply("234 AUTH TLS OK")
                        Dim ssl As New SslStream(stream)
                        ssl.AuthenticateAsServer(certificate, False, SslProtocols.Tls12, False)
                        stream = ssl
                        reader = New StreamReader(ssl)
                    Case "USER"
                        user = arg
                        reply(If(TypeOf stream Is SslStream, "331 Password required", "530 AUTH TLS first"))
                    Case "PASS"
                        entry = If(TypeOf stream Is SslStream, EntryForUpload(user, arg), Nothing)
                        reply(If(entry Is Nothing, "530 Login incorrect", "230 Logged in"))
                    Case "PBSZ" : reply("200 PBSZ=0")
                    ' PROT is accepted whether or not PBSZ came first, and any level other than P
                    ' leaves the data connection unencrypted; a standard FTPS server answers PROT
                    ' without a prior PBSZ with 503.
                    Case "PROT"
                        protect = (arg = "P")
                        reply("200 PROT " & arg)
                    Case "FEAT" : reply("211-Features:" & vbCrLf & " AUTH TLS" & vbCrLf & " PBSZ" & vbCrLf & " PROT" & vbCrLf & " EPSV" & vbCrLf & " SIZE" & vbCrLf & " XMD5" & vbCrLf & "211 End")
                    Case "SYST" : reply("215 UNIX Type: L8")
                    Case "OPTS", "TYPE", "NOOP" : reply("200 OK")
                    Case "PWD" : reply("257 ""/"" is the entry's folder")
                    Case "CWD" : reply(If(arg = "/" OrElse arg = ".", "250 OK", "550 No such folder"))
                    Case "EPSV", "PASV"
                        passive = New TcpListener(IPAddress.Loopback, 0)
                        passive.Start()
                        Dim port = CType(passive.LocalEndpoint, IPEndPoint).Port
                        reply(If(verb = "EPSV", "229 Entering Extended Passive Mode (|||" & port & "|)", "227 Entering Passive Mode (127,0,0,1," & (port \ 256) & "," & (port Mod 256) & ")"))
                    Case "STOR"
                        If passive Is Nothing Then reply("425 Use EPSV or PASV first") : Continue Do
                        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
                        SyncLock entry
                            entry.ReceivedFile = fileName
                            entry.ReceivedComplete = False
                            entry.ConfirmedMD5 = Nothing
                        End SyncLock
                        Using data = passive.AcceptTcpClient()
                            passive.Stop()
                            passive = Nothing
                            reply("150 Opening data connection")
                            Dim dataStream As Stream = data.GetStream()
                            If protect Then
                                Dim ssl As New SslStream(dataStream)
                                ssl.AuthenticateAsServer(certificate, False, SslProtocols.Tls12, False)
                                dataStream = ssl
                            End If
                            Using file = IO.File.Create(fileName)
                                dataStream.CopyTo(file)
                            End Using
                            dataStream.Dispose()
                        End Using
                        entry.ReceivedComplete = True
                        reply("226 Transfer complete")
                    Case "SIZE" : reply(If(File.Exists(fileName), "213 " & New FileInfo(fileName).Length, "550 No such file"))
                    Case "XMD5" : reply(If(File.Exists(fileName), "250 " & MD5Of(fileName), "550 No such file"))
                    ' DELE replies 250 even when no such file exists, where a standard FTP server
                    ' answers 550.
                    Case "DELE"
                        If File.Exists(fileName) Then File.Delete(fileName)
                        reply("250 Deleted")
                    Case "QUIT"
                        reply("221 Goodbye")
                        Exit Do
                    Case "NOT LOGGED IN" : reply("530 Not logged in")
                    Case Else : reply("502 Command not implemented")
                End Select
            Loop
        Catch ex As Exception
            Console.WriteLine("ftps: " & ex.Message)
        Finally
            passive?.Stop()
            client.Close()
        End Try
    End Sub
End Module
