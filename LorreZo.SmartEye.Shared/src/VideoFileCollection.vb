Imports System.IO
Imports System.Xml.Serialization
Imports System.Security.AccessControl
Imports System.Threading
Imports LorreZo.SmartEye.API

''' <summary>
''' Keeps a list of pending video entries in an XML file that several processes share, guarded by a
''' machine-wide named mutex, and drives the archival upload of those entries. Load takes the mutex
''' and reads the file into VideoFiles, or writes an empty file if none exists; in read-only mode it
''' releases the mutex at once. In write mode the mutex stays held until Save writes the file back
''' and releases it, so each Load(False) must be followed by Save. PerformArchival uploads every
''' entry, then removes each completed one through a fresh Load(False)/Save cycle, so the file on
''' disk is reread before it is changed.
''' </summary>
Public Class VideoFileCollection

    ''' <summary>
    ''' The serializer writes the list as a VideoFiles element holding VideoFile items and reads
    ''' each item back as a VideoFile. FileName and FileMutex are private, so they are never written
    ''' to the XML.
    ''' </summary>
    <XmlArray("VideoFiles"), XmlArrayItem("VideoFile", GetType(VideoFile))>
    Public VideoFiles As ArrayList = New ArrayList

    Dim FileName As String

    Dim FileMutex As Mutex

    Public Sub New()
        ' Without an explicit path, the collection file sits directly under BasePath, next to the
        ' videos folder.
        FileName = SharedSettings.BasePath & "videofilecollection.xml"
    End Sub

    Public Sub New(ByVal CustomFileNameWithPath As String)
        FileName = CustomFileNameWithPath
    End Sub

    Public Sub Load(ByVal ReadOnlyMode As Boolean, Optional ByVal SkipMutexCheck As Boolean = False)

        If SkipMutexCheck = False Then
            ' One handle serves every Load of this collection.
            If FileMutex Is Nothing Then FileMutex = New System.Threading.Mutex(False, "Global\SmartEyeVideoFileCollection")

            Dim fileMutextSecurity = New MutexSecurity()
            ' Grants full control to the World SID, so processes running under other accounts can
            ' also open and wait on the same named mutex.
            Dim rule As MutexAccessRule = New MutexAccessRule(New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing), MutexRights.FullControl, AccessControlType.Allow)
            fileMutextSecurity.AddAccessRule(rule)
            ' The access rule is applied only on Windows NT; on other platforms the mutex keeps
            ' its default security.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then FileMutex.SetAccessControl(fileMutextSecurity)

            ' Waits at most 15000 ms, which is 15 seconds, for another holder to release the mutex
            ' before giving up.
            If FileMutex.WaitOne(15000) = False Then
                Throw New ApplicationException("Unable to open the video file collection. Another process has this file locked. (Mutex)")
            End If
        End If

        ' A collection that cannot be read or written gives the mutex back, since no Save follows.
        Try
            If File.Exists(FileName) Then

                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(VideoFileCollection))
                Dim myFileStream As FileStream
                ' Read-only opens let other readers and writers share the file, while write-mode
                ' opens allow others only to read until the stream closes.
                If ReadOnlyMode = True Then
                    ' It is super important that multiple readers allowed to this file in read-only mode.
                    myFileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Else
                    myFileStream = New FileStream(FileName, FileMode.Open, FileAccess.ReadWrite, FileShare.Read)
                End If

                Dim myReader As StreamReader = New StreamReader(myFileStream)
                Try
                    Dim myVideoFileCollection As VideoFileCollection = CType(mySerializer.Deserialize(myReader), VideoFileCollection)
                    ' Only the list is copied from the deserialized instance, so this object's
                    ' FileName and mutex handle stay as they were.
                    VideoFiles = myVideoFileCollection.VideoFiles
                Finally
                    myReader.Close()
                End Try
                myReader = Nothing

            Else

                If Directory.Exists(SharedSettings.BasePath) = False Then
                    Directory.CreateDirectory(SharedSettings.BasePath)
                End If

                If Directory.Exists(SharedSettings.BasePath & "videos") = False Then
                    Directory.CreateDirectory(SharedSettings.BasePath & "videos")
                End If

                ' Empty the collection on disk
                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(VideoFileCollection))
                ' Writes the current, normally empty, collection so the next Load finds a valid
                ' XML file.
                Dim myWriter As StreamWriter = New StreamWriter(FileName)
                mySerializer.Serialize(myWriter, Me)
                myWriter.Close()
                myWriter = Nothing

            End If
        Catch When SkipMutexCheck = False
            ' Runs only when this call actually took the mutex, so a failed read or write does not
            ' leave it held.
            FileMutex.ReleaseMutex()
            Throw
        End Try

        If SkipMutexCheck = False Then
            ' In write mode the mutex is deliberately kept, so that no other process can change
            ' the file before Save is called.
            If ReadOnlyMode = True Then
                FileMutex.ReleaseMutex()
            End If
        End If

    End Sub

    Private Sub RemoveVideoFileByID(ByRef VideoFileToRemove As VideoFile)
        For i As Integer = 0 To VideoFiles.Count - 1
            ' The ArrayList holds Object, so EntryID is resolved at runtime. Only the first entry
            ' with a matching EntryID is removed.
            If VideoFiles(i).EntryID = VideoFileToRemove.EntryID Then
                VideoFiles.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Save()

        ' The mutex that Load took is given back even when the file cannot be written.
        Try
            If Directory.Exists(SharedSettings.BasePath) = False Then
                Directory.CreateDirectory(SharedSettings.BasePath)
            End If

            If Directory.Exists(SharedSettings.BasePath & "videos") = False Then
                Directory.CreateDirectory(SharedSettings.BasePath & "videos")
            End If

            Dim myVideoSerializer As XmlSerializer = New XmlSerializer(GetType(VideoFileCollection))
            Dim myVideoWriter As StreamWriter = New StreamWriter(FileName)
            myVideoSerializer.Serialize(myVideoWriter, Me)
            myVideoWriter.Close()
            myVideoWriter = Nothing
        Finally
            ' Released whenever a handle exists, so Save is meant to follow a Load(False) that
            ' took the mutex.
            If FileMutex IsNot Nothing Then
                FileMutex.ReleaseMutex()
            End If
        End Try

    End Sub

    Public Function PerformArchival(ByRef sharedSettings As SharedSettings, ByRef debugWriter As TextWriter) As Boolean

        debugWriter.WriteLine("Video collection contains {0} files.", VideoFiles.Count)

        Dim UploadedFiles As New ArrayList
        Dim hadAnUploadFault As Boolean = False
        If VideoFiles.Count > 0 Then

            debugWriter.WriteLine("Archiving files...")
            debugWriter.WriteLine()

            debugWriter.WriteLine(New String("="c, 80))

            For Each vf As VideoFile In VideoFiles

                ' Any status other than UploadComplete, such as a locked local file or an unknown
                ' entry, leaves the entry for a later run. An exception thrown by Upload ends the
                ' whole method.
                If vf.Upload(sharedSettings, debugWriter) = API.UploadStatus.UploadComplete Then
                    UploadedFiles.Add(vf)
                Else
                    hadAnUploadFault = True
                End If

                debugWriter.WriteLine()

            Next

            debugWriter.WriteLine(New String("="c, 80))

            debugWriter.WriteLine()

        End If

        debugWriter.WriteLine("Calling garbage collector...")
        GC.Collect()

        If UploadedFiles.Count > 0 Then

            debugWriter.WriteLine("Removing uploaded files from local video file collection...")

            For Each vf As VideoFile In UploadedFiles
                debugWriter.Write("Deleting file for entry ID " & vf.EntryID & "...")
                Try
                    ' This is the same path that Upload read the video from.
                    File.Delete(SharedSettings.BasePath & "videos\" & vf.Filename)
                    debugWriter.WriteLine("COMPLETE")

                    debugWriter.Write("Removing file from video file collection for entry ID " & vf.EntryID & "...")

                    ' Remove the entry that we uploaded from the archive
                    Load(False, False)
                    ' Load just replaced VideoFiles with a fresh list from disk, so the entry is
                    ' matched by EntryID rather than by object reference.
                    RemoveVideoFileByID(vf)
                    debugWriter.WriteLine("COMPLETE")
                    ' Writes the reduced list and releases the mutex that Load(False, False) took.
                    Save()
                Catch noaccess As IOException

                    ' Only errors whose message starts with this text are retried; any other
                    ' IOException is rethrown.
                    If noaccess.Message.StartsWith("The process cannot access the file") = True Then

                        debugWriter.Write("RETRYING...")
                        ' Waits two seconds before the single retry.
                        Thread.Sleep(2000)
                        Try

                            File.Delete(SharedSettings.BasePath & "videos\" & vf.Filename)
                            debugWriter.WriteLine("COMPLETE")

                            debugWriter.Write("Removing file from video file collection for entry ID " & vf.EntryID & "...")

                            ' Remove the entry that we uploaded from the archive
                            Load(False, False)
                            RemoveVideoFileByID(vf)
                            Save()

                            debugWriter.WriteLine("COMPLETE")

                        Catch stillNoAccess As IOException

                            ' After a second failure the entry stays in the collection, so the
                            ' next archival uploads it again or finds it already complete on the
                            ' server.
                            If stillNoAccess.Message.StartsWith("The process cannot access the file") = True Then

                                ' We tryed once more and it is still causing problems.
                                debugWriter.WriteLine("UNABLE TO DELETE - WILL BE DELETED NEXT ARCHIVAL")

                            Else

                                Throw stillNoAccess

                            End If

                        End Try

                    Else

                        Throw noaccess

                    End If

                End Try
            Next

        End If

        debugWriter.WriteLine()
        debugWriter.Write("Video collection upload complete.  ")
        If hadAnUploadFault = True Then
            debugWriter.WriteLine("Errors encountered during upload.")
        Else
            debugWriter.WriteLine("No errors encountered during upload.")
        End If

        debugWriter.WriteLine()

        ' True means at least one entry did not reach UploadComplete; failures to delete or remove
        ' entries do not affect this result.
        Return hadAnUploadFault

    End Function

End Class
