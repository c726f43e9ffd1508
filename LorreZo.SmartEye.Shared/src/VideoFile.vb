Imports System.IO
Imports System.Security.Cryptography
Imports FluentFTP
Imports LorreZo.SmartEye.API

Public Class VideoFile

    Public CreationDateTimeUTC As DateTime = DateTime.UtcNow
    Public EntryID As String = ""
    Public SystemID As String
    Public Filename As String = ""
    Public LoginID As Integer = -1

    Dim debugTextWriter As TextWriter

    Dim transferSize As Long

    Public Function Upload(ByRef sharedSettings As SharedSettings, ByRef debugWriter As TextWriter) As UploadStatus

        debugTextWriter = debugWriter

        If debugTextWriter Is Nothing Then
            debugTextWriter = Console.Out
        End If

        Dim myServiceRef As SmartEyeAPIClient = Nothing
        Try

            debugTextWriter.WriteLine("")
            debugTextWriter.WriteLine("     PROCESSING ENTRY ID " & EntryID & " FOR SYSTEM ID " & SystemID)

            ' Open a local file for reading...
            Dim FileNameAndPath As String = SharedSettings.BasePath & "videos\" & Filename
            Dim RemoteFileName As String = Filename

            debugTextWriter.WriteLine("     Local file:  " & FileNameAndPath)

            If File.Exists(FileNameAndPath) = False Then
                debugTextWriter.WriteLine("     Local file does not exist!")
                Throw New ApplicationException("Missing video file: " & FileNameAndPath)
            End If

            transferSize = New FileInfo(FileNameAndPath).Length
            debugTextWriter.WriteLine("     Local file size:  " & transferSize.ToString)

            ' Make sure it isn't locked...

            Dim fileLocked As Boolean
            Try
                Using stream = New FileStream(FileNameAndPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    stream.Lock(0, Long.MaxValue) ' Mono does not enforce FileShare between processes; a recorder's lock it does
                    fileLocked = False
                End Using
            Catch ex As Exception
                fileLocked = True
            End Try
            If fileLocked Then
                debugTextWriter.WriteLine("     Local file is currently open in another process - aborting archival!")
                Return UploadStatus.NoUploadReceived
            End If

            ' Query the remote server and determine of file exists there

            myServiceRef = New SmartEyeAPIClient
            Dim myResult As UploadStatus = myServiceRef.GetEntryUploadStatus(LoginID, SystemID, EntryID)

            Select Case myResult

                Case UploadStatus.EntryIDNotFound

                    ' The remote server does not know about this entry?
                    debugTextWriter.WriteLine("     Remote server reports an entry with ID " & EntryID & " was not found for login ID " & LoginID.ToString)
                    Return UploadStatus.EntryIDNotFound

                Case UploadStatus.NoUploadReceived

                    ' We need to upload the file
                    debugTextWriter.WriteLine("     Remote server reports that no upload has yet been received for entry ID " & EntryID)

                Case UploadStatus.UploadComplete

                    ' We already have this file uploaded?
                    debugTextWriter.WriteLine("     Remote server reports that a complete file has already been uploaded for entry ID " & EntryID)
                    Return UploadStatus.UploadComplete

                Case UploadStatus.InvalidUploadFound

                    ' The file has been found but it isn't complete - we need to upload it anyways (overwrite existing)
                    debugTextWriter.WriteLine("     Remote server reports that a file has been uploaded but it is incomplete for entry ID " & EntryID)

            End Select

            Dim maxSpeed As Integer = Integer.MaxValue
            ' Set the upload speed restriction based on schedule and bandwidth throttle
            Dim dayOfWeek As Integer = DateTime.Now.DayOfWeek
            Dim hourOfTheDay As Integer = DateTime.Now.Hour
            If sharedSettings.ArchivalSchedule(dayOfWeek).HourlyArchival(hourOfTheDay) = SharedSettings.HourArchiveTypes.GoodQuality Then
                Select Case SharedSettings.BandwidthThrottlingAmounts(sharedSettings.BandwidthThrottlingIndex)
                    Case Is = "50KB/s"
                        maxSpeed = 51200
                    Case Is = "100KB/s"
                        maxSpeed = 102400
                    Case Is = "150KB/s"
                        maxSpeed = 153600
                    Case Is = "200KB/s"
                        maxSpeed = 204800
                    Case Is = "250KB/s"
                        maxSpeed = 256000
                    Case Is = "500KB/s"
                        maxSpeed = 512000
                    Case Is = "750KB/s"
                        maxSpeed = 768000
                    Case Is = "1MB/s"
                        maxSpeed = 1024 * 1024
                    Case Is = "2MB/s"
                        maxSpeed = 1024 * 1024 * 2
                    Case Is = "Unlimited"
                        maxSpeed = Integer.MaxValue
                End Select
            End If
            debugTextWriter.WriteLine("     Maximum bandwidth: " & maxSpeed.ToString)

            ' We need to upload the file          
            ' Disposing the client closes its connection when the upload throws.
            Using ftp As New FluentFTP.FtpClient("ftp.example", 990, SystemID, EntryID) With {
                .EncryptionMode = FtpEncryptionMode.Explicit,
                .SslProtocols = Security.Authentication.SslProtocols.Tls12,
                .ValidateAnyCertificate = False,
                .UploadRateLimit = maxSpeed / 1024
            }

                debugTextWriter.Write("     Connecting to server...")
                ftp.Connect()
                If ftp.IsConnected = False Then
                    Throw New ApplicationException("Failed to connect to ftp.example")
                End If
                debugTextWriter.WriteLine("COMPLETE")
                debugTextWriter.WriteLine("     Uploading file:")

                If ftp.UploadFile(FileNameAndPath, RemoteFileName, FtpRemoteExists.Overwrite, True, FtpVerify.Throw, Nothing) = FtpStatus.Failed Then
                    Throw New ApplicationException("Failed to upload file to ftp.example")
                End If

                debugTextWriter.WriteLine("     COMPLETE")
                ftp.Disconnect() ' Mono: else the connection lives on (its TLS stream is rooted) until a finalizer that can deadlock
            End Using

            debugTextWriter.Write("     Notifying remote server of uploaded file...")
            myResult = myServiceRef.UpdateEntryUploadStatus(LoginID, SystemID, EntryID, Filename, ComputeFileMD5(FileNameAndPath))
            debugTextWriter.WriteLine("     COMPLETE (" & myResult.ToString & ")")

            Return myResult

        Catch ex As Exception

            debugTextWriter.WriteLine()
            debugTextWriter.WriteLine("     AN EXCEPTION OCCURRED")
            debugTextWriter.WriteLine()
            debugTextWriter.WriteLine("     EXCEPTION DETAILS: " & ex.ToString)
            debugTextWriter.WriteLine()

            Throw ex

        Finally
            ' The API client's channel is dropped on every path, returns and exceptions alike.
            If myServiceRef IsNot Nothing Then myServiceRef.Abort()
        End Try

    End Function

    Private Function ComputeFileMD5(ByVal FileName As String) As String
        ' Create a new instance of the MD5CryptoServiceProvider object.
        Dim md5Hasher As New MD5CryptoServiceProvider()
        ' Read in the input stream in as a byte array.

        Dim fileStream As FileStream

        ' Convert the input data to a byte array and compute the hash.

        fileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
        md5Hasher.ComputeHash(fileStream)

        fileStream.Close()
        fileStream.Dispose()

        ' Retrieve the hash value from the byte array.
        Dim hash As Byte() = md5Hasher.Hash
        ' Create a new StringBuilder object to hold our hex digits.
        Dim stringBuilder As New System.Text.StringBuilder()

        ' Loop through each bytes and format it as a hex digit.
        For Each hashByte As Byte In hash
            stringBuilder.Append(String.Format("{0:X2}", hashByte))
        Next hashByte
        ' Return the hexadecimal string.
        Return stringBuilder.ToString()

    End Function

End Class
