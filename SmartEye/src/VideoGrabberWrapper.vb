' Wraps the VidGrab capture component for the application's recording setup: it checks that the
' configured audio and video devices and compressors are present, lists available devices, and
' builds a configured grabber. CreateVideoGrabber first calls ConfirmDeviceCompressorExistence and
' throws on anything missing, then selects devices and waits on two Shared flags set by the
' device-selected event handlers. Next it applies capture and rendering options, hands off to
' SetupCompression for MP4 or ASF output, and finishes with two text overlays. Every method makes
' its own grabber and sets its license string before using it.
Imports System.Windows.Forms
Imports SharedUtility

Public Class VideoGrabberWrapper

    ''' <summary>
    ''' Result of the presence check. A field left False means the named item was empty or not
    ''' found, except that both compressor flags are forced True for ASF output.
    ''' </summary>
    Public Structure ConfirmDeviceCompressorExistenceReturnType
        Public AudioCompressorExists As Boolean
        Public AudioDeviceExists As Boolean
        Public VideoCompressorExists As Boolean
        Public VideoDeviceExists As Boolean
    End Structure

    ''' <summary>
    ''' Shared by every call, so two CreateVideoGrabber calls running at once would share these
    ''' flags. They are reset before device selection and set by the event handlers.
    ''' </summary>
    Private Shared audioDeviceSelected As Boolean
    Private Shared videoDeviceSelected As Boolean

    Public Shared Function ConfirmDeviceCompressorExistence(ByVal sharedSettings As SharedSettings) As ConfirmDeviceCompressorExistenceReturnType
        ' Assigning Nothing to a structure leaves all four flags False until each is computed
        ' below.
        Dim returnValue As ConfirmDeviceCompressorExistenceReturnType = Nothing
        Dim videoGrabber As VidGrab.VideoGrabber = New VidGrab.VideoGrabber

        videoGrabber.LicenseString = "VIDEOGRABBER-LICENSE-KEY"

        With sharedSettings
            ' An empty device name short-circuits to False without an index lookup. Otherwise a
            ' non-negative index means the device was found.
            returnValue.AudioDeviceExists = ((.AudioDevice <> "") AndAlso (videoGrabber.AudioDeviceIndex(.AudioDevice) >= 0))
            ' And binds tighter than Or, so this is ASF Or (name not empty AndAlso found). ASF
            ' needs no named compressor because SetupCompression uses its own ASF profile.
            returnValue.AudioCompressorExists = (.OutputFileFormat = SharedSettings.OutputFileFormats.AsfFormat) Or
                                                (.AudioCompressor <> "") AndAlso (videoGrabber.AudioCompressorIndex(.AudioCompressor) >= 0)
            returnValue.VideoDeviceExists = ((.VideoDevice <> "") AndAlso (videoGrabber.VideoDeviceIndex(.VideoDevice) >= 0))
            returnValue.VideoCompressorExists = (.OutputFileFormat = SharedSettings.OutputFileFormats.AsfFormat) Or
                                                (.VideoCompressor <> "") AndAlso (videoGrabber.VideoCompressorIndex(.VideoCompressor) >= 0)
        End With

        videoGrabber = Nothing

        Return returnValue

    End Function

    ''' <summary>
    ''' Returns a grabber ready to record, or throws ApplicationException at the first missing item.
    ''' Checks run in this order: video device, audio device, then MP4 compressors and their saved
    ''' settings. The compressor checks apply only to MP4.
    ''' </summary>
    Public Shared Function CreateVideoGrabber(ByVal sharedSettings As SharedSettings, ByVal locationName As String) As VidGrab.VideoGrabber

        Dim deviceCompressorExistence As ConfirmDeviceCompressorExistenceReturnType
        Dim videoGrabber As VidGrab.VideoGrabber

        deviceCompressorExistence = ConfirmDeviceCompressorExistence(sharedSettings)
        With deviceCompressorExistence
            If Not .VideoDeviceExists Then
                Throw New ApplicationException("Specified video recording device not found.")
            End If

            If Not .AudioDeviceExists Then
                Throw New ApplicationException("Specified audio recording device not found.")
            End If

            ' Compressor names and their saved settings strings are needed only for MP4, because
            ' SetupCompression loads them only in that branch.
            If sharedSettings.OutputFileFormat = SharedSettings.OutputFileFormats.Mp4Format Then
                If Not .VideoCompressorExists Then
                    Throw New ApplicationException("Specified MP4 video compressor not found.")
                End If

                If Not .AudioCompressorExists Then
                    Throw New ApplicationException("Specified MP4 audio compressor not found.")
                End If

                If sharedSettings.VideoCompressorSettings = "" Then
                    Throw New ApplicationException("Settings for the specified MP4 video compressor not found.")
                End If

                If sharedSettings.AudioCompressorSettings = "" Then
                    Throw New ApplicationException("Settings for the specified MP4 audio compressor not found.")
                End If
            End If
        End With

        videoGrabber = New VidGrab.VideoGrabber

        videoGrabber.LicenseString = "VIDEOGRABBER-LICENSE-KEY"

        ' The handlers are attached and the flags cleared before the devices are assigned, so a
        ' selection event that fires during the assignment is not missed.
        AddHandler videoGrabber.OnAudioDeviceSelected, AddressOf OnAudioDeviceSelected
        AddHandler videoGrabber.OnVideoDeviceSelected, AddressOf OnVideoDeviceSelected

        audioDeviceSelected = False
        videoDeviceSelected = False

        videoGrabber.VideoDevice = videoGrabber.VideoDeviceIndex(sharedSettings.VideoDevice)
        videoGrabber.AudioDevice = videoGrabber.AudioDeviceIndex(sharedSettings.AudioDevice)

        ' Pumps messages so the handlers can run on this thread. The loop ends once both flags are
        ' set.
        While Not (videoDeviceSelected And audioDeviceSelected)
            Application.DoEvents()
        End While

        ' The audio input line and level are set only after the wait loop, once both
        ' device-selected events have fired.
        videoGrabber.AudioInput = videoGrabber.AudioInputIndex(sharedSettings.AudioInputLine)
        videoGrabber.AudioInputLevel = sharedSettings.AudioInputLevel
        videoGrabber.AudioRecording = True
        videoGrabber.AudioPeakEvent = True

        videoGrabber.RecordingCanPause = True

        videoGrabber.AudioChannelRenderMode = VidGrab.TAudioChannelRenderMode.AudioChannelOutBothChannels

        videoGrabber.VideoRenderer = VidGrab.TVideoRenderer.VideoRendererVmr9

        ' Asks for the capture size nearest 320x240, which matches the fixed ASF output size set
        ' in SetupCompression.
        videoGrabber.UseNearestVideoSize(320, 240, True)

        videoGrabber.AudioDeviceRendering = True
        videoGrabber.AudioVolume = 0

        ' Compression is configured before the overlays are placed, and the overlays read
        ' VideoWidth and VideoHeight.
        SetupCompression(videoGrabber, sharedSettings)

        If sharedSettings.FlipVideoImage Then
            videoGrabber.VideoProcessing_Rotation = VidGrab.TVideoRotation.VideoRotation180
        End If

        Dim font As System.Drawing.Font
        font = New System.Drawing.Font("Courier New", 16, System.Drawing.GraphicsUnit.Pixel)

        Dim NumberOfHeadingCharacters As Integer = 32

        ' Centres names shorter than 32 characters. Longer names are kept whole. Both Space calls
        ' use the original length. For 27 characters, 5 \ 2 gives 2 on each side, giving 31, and
        ' one leading space makes 32.
        If locationName.Length < NumberOfHeadingCharacters Then
            locationName = Space((NumberOfHeadingCharacters - locationName.Length) \ 2) & locationName & Space((NumberOfHeadingCharacters - locationName.Length) \ 2)
            If locationName.Length < NumberOfHeadingCharacters Then
                locationName = " " & locationName
            End If
        End If

        ' Overlay 0 puts the padded location name at the top. Overlay 1 puts the time pattern 18
        ' pixels above the bottom edge, so on a 240-pixel frame it starts at row 222 with the
        ' 16-pixel font.
        SetTextOverlay(videoGrabber, 0, font, 0, locationName)
        SetTextOverlay(videoGrabber, 1, font, videoGrabber.VideoHeight - 18, Space(5) & "%sys_time[mm/dd/yyyy hh:nn:ssam/pm]%" & Space(6))
        ' SetTextOverlay has already passed the font to the grabber as a GDI handle from ToHfont,
        ' so the Font object is disposed here.
        font.Dispose()

        Return videoGrabber

    End Function

    ''' <summary>
    ''' Returns Nothing when the component reports no devices. Otherwise it normalises CRLF to LF
    ''' and splits on LF, so "A\r\nB" gives {"A","B"}. A trailing line break would add an empty last
    ''' element.
    ''' </summary>
    Public Shared Function GetAvailableAudioDevices() As String()

        Dim videoGrabber As VidGrab.VideoGrabber = New VidGrab.VideoGrabber
        Dim audioDevices As String

        videoGrabber.LicenseString = "VIDEOGRABBER-LICENSE-KEY"

        audioDevices = videoGrabber.AudioDevices

        If audioDevices = "" Then
            GetAvailableAudioDevices = Nothing
        Else
            audioDevices = audioDevices.Replace(Chr(13) & Chr(10), Chr(10))
            GetAvailableAudioDevices = audioDevices.Split(Chr(10))
        End If

    End Function

    ''' <summary>
    ''' Same as GetAvailableAudioDevices, using the video device list.
    ''' </summary>
    Public Shared Function GetAvailableVideoDevices() As String()

        Dim videoGrabber As VidGrab.VideoGrabber = New VidGrab.VideoGrabber
        Dim videoDevices As String

        videoGrabber.LicenseString = "VIDEOGRABBER-LICENSE-KEY"

        videoDevices = videoGrabber.VideoDevices

        If videoDevices = "" Then
            GetAvailableVideoDevices = Nothing
        Else
            videoDevices = videoDevices.Replace(Chr(13) & Chr(10), Chr(10))
            GetAvailableVideoDevices = videoDevices.Split(Chr(10))
        End If

    End Function

    Private Shared Sub OnAudioDeviceSelected()
        audioDeviceSelected = True
    End Sub

    Private Shared Sub OnVideoDeviceSelected()
        videoDeviceSelected = True
    End Sub

    ''' <summary>
    ''' TextSelector picks which overlay slot the settings apply to, since they are written through
    ''' the shared TextOverlay_ properties. The text spans the full frame width, left-aligned, white
    ''' on an opaque black background, and the font is passed as a 32-bit handle value.
    ''' </summary>
    Private Shared Sub SetTextOverlay(ByRef VideoGrabber As VidGrab.VideoGrabber, ByVal TextSelector As Integer, ByRef OverlayFont As System.Drawing.Font, ByVal Top As Integer, ByVal Text As String)
        VideoGrabber.TextOverlay_Selector = TextSelector
        VideoGrabber.TextOverlay_Left = 0
        VideoGrabber.TextOverlay_Right = VideoGrabber.VideoWidth
        VideoGrabber.TextOverlay_Top = Top
        VideoGrabber.TextOverlay_BkColor = 0
        VideoGrabber.TextOverlay_FontColor = &HFFFFFF
        VideoGrabber.TextOverlay_Font = OverlayFont.ToHfont.ToInt32
        VideoGrabber.TextOverlay_Shadow = False
        VideoGrabber.TextOverlay_Transparent = False
        VideoGrabber.TextOverlay_Align = VidGrab.TTextOverlayAlign.TextOverlayAlignLeft
        VideoGrabber.TextOverlay_Enabled = True
        VideoGrabber.TextOverlay_String = Text
    End Sub

    ''' <summary>
    ''' For MP4, the compressors are chosen by name and their saved settings strings go through
    ''' StringFromBase64 before loading. The first argument is True for the video compressor and
    ''' False for the audio one. For ASF, a fixed profile is used: 320x240 at 20 fps with a fixed
    ''' frame rate, 250000 bps video, and 32000 bps stereo audio.
    ''' </summary>
    Private Shared Sub SetupCompression(ByRef videoGrabber As VidGrab.VideoGrabber, ByVal sharedSettings As SharedSettings)
        Dim compressorSettings As String

        If sharedSettings.OutputFileFormat = SharedSettings.OutputFileFormats.Mp4Format Then
            videoGrabber.RecordingMethod = VidGrab.TRecordingMethod.RecordMP4
            videoGrabber.CompressionMode = VidGrab.TCompressionMode.CompressionModeSimple
            videoGrabber.CompressionType = VidGrab.TCompressionType.FourCC

            videoGrabber.VideoCompressor = videoGrabber.VideoCompressorIndex(sharedSettings.VideoCompressor)
            videoGrabber.AudioCompressor = videoGrabber.AudioCompressorIndex(sharedSettings.AudioCompressor)

            compressorSettings = StringFromBase64(sharedSettings.VideoCompressorSettings)
            videoGrabber.LoadCompressorSettingsFromDataString(True, videoGrabber.VideoCompressor, compressorSettings)

            compressorSettings = StringFromBase64(sharedSettings.AudioCompressorSettings)
            videoGrabber.LoadCompressorSettingsFromDataString(False, videoGrabber.AudioCompressor, compressorSettings)
        Else
            videoGrabber.RecordingMethod = VidGrab.TRecordingMethod.RecordASF
            videoGrabber.CompressionMode = VidGrab.TCompressionMode.CompressionModeSimple
            videoGrabber.CompressionType = VidGrab.TCompressionType.FourCC

            videoGrabber.ASFProfileVersion = VidGrab.TASFProfileVersion.ProfileVersion8
            videoGrabber.ASFVideoWidth = 320
            videoGrabber.ASFVideoHeight = 240
            videoGrabber.ASFVideoBitRate = 250000
            videoGrabber.ASFAudioBitRate = 32000
            videoGrabber.ASFAudioChannels = 2
            videoGrabber.ASFFixedFrameRate = True
            videoGrabber.ASFVideoFrameRate = 20
        End If
    End Sub

End Class
