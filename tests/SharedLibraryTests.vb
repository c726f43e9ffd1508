Imports System.IO
Imports Xunit

''' <summary>
''' The shared library: settings and the video file collection on disk.
''' </summary>
Public Class SharedLibraryTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance of this object, disposed after the test in Dispose.
    ''' </summary>
    Private ReadOnly basePath As New TemporaryBasePath

    Public Sub Dispose() Implements IDisposable.Dispose
        basePath.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndLoadedBack()
        ' The first load creates settings.xml when none exists.
        Dim firstRun As SharedSettings = SharedUtility.LoadSettings()
        Assert.True(File.Exists(SharedSettings.BasePath & "settings.xml"))

        firstRun.ArchivalSchedule(2).HourlyArchival(13) = SharedSettings.HourArchiveTypes.[Nothing]
        firstRun.ArchivalSchedule(6).HourlyArchival(0) = SharedSettings.HourArchiveTypes.GoodQuality
        firstRun.BandwidthThrottlingIndex = 3
        firstRun.VideoDevice = "Camera 2"
        firstRun.AudioDevice = "Microphone 1"
        firstRun.AudioInputLine = "Line In"
        firstRun.Save()

        Dim reloaded As SharedSettings = SharedUtility.LoadSettings()
        ' The system ID written on the first load is read back unchanged.
        Assert.Equal(firstRun.SystemID, reloaded.SystemID)
        ' The schedule holds 7 days of 24 hours each, and hours left untouched keep FullQuality.
        Assert.Equal(7, reloaded.ArchivalSchedule.Length)
        Assert.Equal(SharedSettings.HourArchiveTypes.[Nothing], reloaded.ArchivalSchedule(2).HourlyArchival(13))
        Assert.Equal(SharedSettings.HourArchiveTypes.GoodQuality, reloaded.ArchivalSchedule(6).HourlyArchival(0))
        Assert.Equal(SharedSettings.HourArchiveTypes.FullQuality, reloaded.ArchivalSchedule(0).HourlyArchival(0))
        Assert.Equal(24, reloaded.ArchivalSchedule(0).HourlyArchival.Length)
        ' Take(index + 1) with index 3 gives the first four amounts.
        Assert.Equal("50KB/s,100KB/s,150KB/s,200KB/s", String.Join(",", SharedSettings.BandwidthThrottlingAmounts.Take(reloaded.BandwidthThrottlingIndex + 1)))
        Assert.Equal("Camera 2", reloaded.VideoDevice)
        Assert.Equal("Microphone 1", reloaded.AudioDevice)
        Assert.Equal("Line In", reloaded.AudioInputLine)
    End Sub

    <Fact>
    Public Sub MissingCollectionIsCreatedEmptyWithTheVideoFolder()
        ' Loading with no collection file creates an empty collection, its file and the videos
        ' folder.
        Dim collection As VideoFileCollection = SharedUtility.LoadVideoFileCollection(True)

        Assert.Empty(collection.VideoFiles)
        Assert.True(File.Exists(SharedSettings.BasePath & "videofilecollection.xml"))
        Assert.True(Directory.Exists(SharedSettings.BasePath & "videos"))
    End Sub

    <Fact>
    Public Sub CollectionIsSavedReadWriteAndLoadedReadOnly()
        ' False is the writable load used to save; the saved entry must come back intact through a
        ' load with True.
        Dim writer As VideoFileCollection = SharedUtility.LoadVideoFileCollection(False)
        writer.VideoFiles.Add(New VideoFile With {.LoginID = 7, .EntryID = "E-1", .SystemID = "SYS", .Filename = "E-1.wmv"})
        writer.Save()

        ' A reader opened while nobody writes sees what was saved.
        Dim reader As VideoFileCollection = SharedUtility.LoadVideoFileCollection(True)
        Assert.Single(reader.VideoFiles)
        Dim saved As VideoFile = CType(reader.VideoFiles(0), VideoFile)
        Assert.Equal(7, saved.LoginID)
        Assert.Equal("E-1", saved.EntryID)
        Assert.Equal("SYS", saved.SystemID)
        Assert.Equal("E-1.wmv", saved.Filename)
    End Sub

    <Fact>
    Public Sub UnreadableCollectionFailsAndLeavesTheCollectionToOthers()
        ' A truncated document makes the load throw InvalidOperationException.
        File.WriteAllText(SharedSettings.BasePath & "videofilecollection.xml", "<VideoFileCollection><VideoFiles>")
        Assert.Throws(Of InvalidOperationException)(Sub() SharedUtility.LoadVideoFileCollection(True))

        ' Another thread, as the service's next archive tick, opens it once it is readable again.
        File.Delete(SharedSettings.BasePath & "videofilecollection.xml")
        ' Loading again on another thread once the file is gone must still succeed and give an
        ' empty collection, so the failed load left nothing behind that blocks other callers.
        Assert.Empty(Threading.Tasks.Task.Run(Function() SharedUtility.LoadVideoFileCollection(True)).Result.VideoFiles)
    End Sub

End Class
