' Stand-in for VidGrab.VideoGrabber, the capture-device SDK control that the client places on its
' Capture and Settings forms (the devices are hardware this machine lacks). It has only the members
' the client calls. Devices, audio input lines and compressors come from the environment variable
' VIDGRAB_DEVICES: entries separated by ";", each video=NAME, audio=NAME:LINE,LINE,
' videocompressor=NAME or audiocompressor=NAME (keys may repeat; an empty value lists nothing);
' darkvideo=NAME is a video device that gives no picture and silentaudio=NAME:LINE,LINE an audio
' device that gives no sound. The preview paints a moving test picture and raises audio peaks; a
' recording is a real file that grows while it records, locked (FileStream.Lock) until it stops,
' as the SDK keeps it to itself. The licence string is kept as given; nothing checks it.
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Enum TRecordingMethod
    RecordASF
    RecordMP4
End Enum

Public Enum TCompressionMode
    CompressionModeSimple
End Enum

Public Enum TCompressionType
    FourCC
End Enum

Public Enum TDialog
    dlg_VideoDevice
    dlg_AudioDevice
End Enum

Public Enum TVideoRotation
    VideoRotation0
    VideoRotation180
End Enum

Public Enum TVideoRenderer
    VideoRendererVmr9
End Enum

Public Enum TTextOverlayAlign
    TextOverlayAlignLeft
End Enum

Public Enum TAudioChannelRenderMode
    AudioChannelOutBothChannels
End Enum

Public Enum TASFProfileVersion
    ProfileVersion8
End Enum

Public Enum TSyncPreview
    sp_True
End Enum

Public Class TOnAudioPeakEventArgs
    Inherits EventArgs
    Public ReadOnly left_Percent, right_Percent As Double
    Public Sub New(left As Double, right As Double)
        left_Percent = left
        right_Percent = right
    End Sub
End Class

Public Class TOnLogEventArgs
    Inherits EventArgs
    Public ReadOnly infoMsg As String
    Public Sub New(message As String)
        infoMsg = message
    End Sub
End Class

Public Class TOnProgressEventArgs
    Inherits EventArgs
End Class

Public Class VideoGrabber
    Inherits Control

    ''' <summary>
    ''' Used only when VIDGRAB_DEVICES is unset; a variable that is set but empty gives no devices
    ''' at all. The real control lists the devices present on the machine instead of reading a fixed
    ''' list.
    ''' </summary>
    Private Const DefaultDevices As String = "video=LifeCam stand-in camera;audio=LifeCam stand-in microphone:Microphone,Line In;videocompressor=Stand-in H.264 encoder;audiocompressor=Stand-in AAC encoder"

    Private ReadOnly videoDeviceNames, audioDeviceNames, videoCompressorNames, audioCompressorNames As New List(Of String)
    Private ReadOnly audioInputLines As New List(Of String())
    Private ReadOnly darkVideoDevices, silentAudioDevices As New List(Of String)
    Private WithEvents frameTimer As New Timer With {.Interval = 100}
    Private WithEvents previewStartTimer As New Timer With {.Interval = 100}
    Private previewing, recordingPaused As Boolean
    Private recordingFile As FileStream
    Private frameNumber As Integer
    Private selectedVideoDevice, selectedAudioDevice As Integer
    Private ReadOnly compressorSettings(1) As String
    ' Overlay strings by selector, with the top each was set at.
    Private ReadOnly overlays As New Dictionary(Of Integer, KeyValuePair(Of Integer, String))
    Private overlayString As String

    Public Event OnVideoDeviceSelected As EventHandler
    Public Event OnAudioDeviceSelected As EventHandler
    Public Event OnPreviewStarted As EventHandler
    Public Event OnRecordingStarted As EventHandler
    Public Event OnAudioPeak(sender As Object, e As TOnAudioPeakEventArgs)
    Public Event OnLog(sender As Object, e As TOnLogEventArgs)
    Public Event OnLastCommandCompleted(sender As Object, e As TOnProgressEventArgs)

    Public Property LicenseString As String
    Public Property AudioInput As Integer = -1
    Public Property AudioInputLevel As Integer
    Public Property AudioRecording As Boolean
    Public Property AudioPeakEvent As Boolean
    Public Property RecordingCanPause As Boolean
    Public Property AudioChannelRenderMode As TAudioChannelRenderMode
    Public Property VideoRenderer As TVideoRenderer
    Public Property AudioDeviceRendering As Boolean
    Public Property AudioVolume As Integer
    Public Property VideoProcessing_Rotation As TVideoRotation
    Public Property VideoWidth As Integer = 640
    Public Property VideoHeight As Integer = 480
    Public Property RecordingMethod As TRecordingMethod
    Public Property CompressionMode As TCompressionMode
    Public Property CompressionType As TCompressionType
    Public Property VideoCompressor As Integer = -1
    Public Property AudioCompressor As Integer = -1
    Public Property ASFProfileVersion As TASFProfileVersion
    Public Property ASFVideoWidth As Integer
    Public Property ASFVideoHeight As Integer
    Public Property ASFVideoBitRate As Integer
    Public Property ASFAudioBitRate As Integer
    Public Property ASFAudioChannels As Integer
    Public Property ASFFixedFrameRate As Boolean
    Public Property ASFVideoFrameRate As Double
    Public Property SyncPreview As TSyncPreview
    Public Property RecordingFileName As String
    Public Property TextOverlay_Selector As Integer
    Public Property TextOverlay_Left As Integer
    Public Property TextOverlay_Right As Integer
    Public Property TextOverlay_Top As Integer
    Public Property TextOverlay_BkColor As Integer
    Public Property TextOverlay_FontColor As Integer
    Public Property TextOverlay_Font As Integer
    Public Property TextOverlay_Shadow As Boolean
    Public Property TextOverlay_Transparent As Boolean
    Public Property TextOverlay_Enabled As Boolean
    Public Property TextOverlay_Align As TTextOverlayAlign

    Public Sub New()
        DoubleBuffered = True
        selectedVideoDevice = -1
        selectedAudioDevice = -1
        Dim setting As String = If(Environment.GetEnvironmentVariable("VIDGRAB_DEVICES"), DefaultDevices)
        For Each entry As String In setting.Split(";"c)
            Dim keyValue() As String = entry.Split("="c)
            If keyValue.Length < 2 OrElse keyValue(1).Trim() = "" Then Continue For
            Select Case keyValue(0).Trim().ToLower()
                Case "video" : videoDeviceNames.Add(keyValue(1).Trim())
                Case "darkvideo" : videoDeviceNames.Add(keyValue(1).Trim()) : darkVideoDevices.Add(keyValue(1).Trim())
                Case "videocompressor" : videoCompressorNames.Add(keyValue(1).Trim())
                Case "audiocompressor" : audioCompressorNames.Add(keyValue(1).Trim())
                Case "audio", "silentaudio"
                    Dim nameLines() As String = keyValue(1).Split(":"c)
                    audioDeviceNames.Add(nameLines(0).Trim())
                    If keyValue(0).Trim().ToLower() = "silentaudio" Then silentAudioDevices.Add(nameLines(0).Trim())
                    audioInputLines.Add(If(nameLines.Length > 1, Array.ConvertAll(nameLines(1).Split(","c), Function(line) line.Trim()), New String() {}))
            End Select
        Next
    End Sub

    Public ReadOnly Property VideoDevices As String
        Get
            Return String.Join(vbCrLf, videoDeviceNames)
        End Get
    End Property

    Public ReadOnly Property AudioDevices As String
        Get
            Return String.Join(vbCrLf, audioDeviceNames)
        End Get
    End Property

    ''' <summary>The input lines of the selected audio device; empty when none is selected.</summary>
    Public ReadOnly Property AudioInputs As String
        Get
            Return If(selectedAudioDevice >= 0, String.Join(vbCrLf, audioInputLines(selectedAudioDevice)), "")
        End Get
    End Property

    Public Function VideoDeviceIndex(name As String) As Integer
        Return videoDeviceNames.IndexOf(name)
    End Function

    Public Function AudioDeviceIndex(name As String) As Integer
        Return audioDeviceNames.IndexOf(name)
    End Function

    Public Function VideoCompressorIndex(name As String) As Integer
        Return videoCompressorNames.IndexOf(name)
    End Function

    Public Function AudioCompressorIndex(name As String) As Integer
        Return audioCompressorNames.IndexOf(name)
    End Function

    Public Function AudioInputIndex(name As String) As Integer
        Return If(selectedAudioDevice >= 0, Array.IndexOf(audioInputLines(selectedAudioDevice), name), -1)
    End Function

    Public Property VideoDevice As Integer
        Get
            Return selectedVideoDevice
        End Get
        Set(value As Integer)
            selectedVideoDevice = If(value < videoDeviceNames.Count, value, -1)
            If selectedVideoDevice >= 0 Then RaiseEvent OnVideoDeviceSelected(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property AudioDevice As Integer
        Get
            Return selectedAudioDevice
        End Get
        Set(value As Integer)
            selectedAudioDevice = If(value < audioDeviceNames.Count, value, -1)
            If selectedAudioDevice >= 0 Then RaiseEvent OnAudioDeviceSelected(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property VideoDeviceName As String
        Get
            Return If(selectedVideoDevice >= 0, videoDeviceNames(selectedVideoDevice), "")
        End Get
    End Property

    Public ReadOnly Property AudioDeviceName As String
        Get
            Return If(selectedAudioDevice >= 0, audioDeviceNames(selectedAudioDevice), "")
        End Get
    End Property

    ''' <summary>Kept per selector with the top set before it, as SetTextOverlay sets the string last.</summary>
    Public Property TextOverlay_String As String
        Get
            Return overlayString
        End Get
        Set(value As String)
            overlayString = value
            overlays(TextOverlay_Selector) = New KeyValuePair(Of Integer, String)(TextOverlay_Top, value)
        End Set
    End Property

    Public Sub UseNearestVideoSize(width As Integer, height As Integer, stretch As Boolean)
        ' The real SDK picks the supported capture size nearest to the one asked for. This stub
        ' stores width and height exactly as given and ignores stretch.
        VideoWidth = width
        VideoHeight = height
    End Sub

    Public Function LoadCompressorSettingsFromDataString(isVideo As Boolean, compressorIndex As Integer, settings As String) As Boolean
        If compressorIndex < 0 Then Return False
        compressorSettings(If(isVideo, 0, 1)) = settings
        Return True
    End Function

    Public Function IsVideoSignalDetected(onlyIfPreviewing As Boolean, sample As Boolean, minRed As Integer, minGreen As Integer, minBlue As Integer, anyColour As Boolean) As Boolean
        ' The real control checks the picture against the colour thresholds passed in. This stub
        ' ignores every argument and reports a signal for any selected device not listed as
        ' darkvideo, whether or not a preview is running.
        Return selectedVideoDevice >= 0 AndAlso Not darkVideoDevices.Contains(VideoDeviceName)
    End Function

    Public Function IsDialogAvailable(dialog As TDialog) As Boolean
        Return If(dialog = TDialog.dlg_VideoDevice, selectedVideoDevice, selectedAudioDevice) >= 0
    End Function

    ''' <summary>The device's property page: this stand-in's devices have no settings to show.</summary>
    Public Sub ShowDialog(dialog As TDialog)
        Using page As New Form With {.Text = "Properties of " & If(dialog = TDialog.dlg_VideoDevice, VideoDeviceName, AudioDeviceName), .StartPosition = FormStartPosition.CenterScreen}
            page.Controls.Add(New Label With {.Text = "This device has no settings.", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
            page.ShowDialog()
        End Using
    End Sub

    Public Sub StartPreview()
        previewing = True
        frameTimer.Start()
        previewStartTimer.Start()
        Log("Preview started: " & VideoDeviceName & ", " & AudioDeviceName)
    End Sub

    Public Sub StopPreview()
        previewing = False
        previewStartTimer.Stop()
        frameTimer.Enabled = recordingFile IsNot Nothing
        Invalidate()
    End Sub

    ''' <summary>Writes a header naming the devices and compression, then a block per frame.</summary>
    Public Sub StartRecording()
        recordingFile = New FileStream(RecordingFileName, FileMode.Create, FileAccess.Write)
        recordingFile.Lock(0, Long.MaxValue)
        Dim header() As Byte = System.Text.Encoding.UTF8.GetBytes(String.Format("VidGrab stand-in recording {0} {1}x{2} video={3} audio={4} line={5} videocompressor={6} audiocompressor={7}{8}",
            RecordingMethod, VideoWidth, VideoHeight, VideoDeviceName, AudioDeviceName, AudioInput, VideoCompressor, AudioCompressor, vbLf))
        recordingFile.Write(header, 0, header.Length)
        recordingPaused = False
        frameTimer.Start()
        Log("Recording to " & RecordingFileName)
        RaiseEvent OnRecordingStarted(Me, EventArgs.Empty)
        RaiseEvent OnLastCommandCompleted(Me, New TOnProgressEventArgs)
    End Sub

    Public Sub PauseRecording()
        recordingPaused = True
    End Sub

    Public Sub StopRecording()
        If recordingFile Is Nothing Then Return
        recordingFile.Close()
        recordingFile = Nothing
        frameTimer.Enabled = previewing
        Log("Recording stopped: " & RecordingFileName)
    End Sub

    Private Sub Log(message As String)
        RaiseEvent OnLog(Me, New TOnLogEventArgs(message))
    End Sub

    Private Sub PreviewStartTimer_Tick(sender As Object, e As EventArgs) Handles previewStartTimer.Tick
        previewStartTimer.Stop()
        RaiseEvent OnPreviewStarted(Me, EventArgs.Empty)
        RaiseEvent OnLastCommandCompleted(Me, New TOnProgressEventArgs)
    End Sub

    ''' <summary>Each frame: the picture moves, the audio levels swing (zero without an audio device) and a recording grows.</summary>
    Private Sub FrameTimer_Tick(sender As Object, e As EventArgs) Handles frameTimer.Tick
        frameNumber += 1
        Invalidate()
        If AudioPeakEvent Then
            Dim sounding As Boolean = selectedAudioDevice >= 0 AndAlso Not silentAudioDevices.Contains(AudioDeviceName)
            Dim level As Double = If(sounding, 40 + 30 * Math.Sin(frameNumber / 3), 0)
            RaiseEvent OnAudioPeak(Me, New TOnAudioPeakEventArgs(level, If(sounding, 80 - level, 0)))
        End If
        If recordingFile IsNot Nothing AndAlso Not recordingPaused Then
            Dim block(4095) As Byte
            For i As Integer = 0 To block.Length - 1
                block(i) = CByte((frameNumber + i) Mod 256)
            Next
            recordingFile.Write(block, 0, block.Length)
            recordingFile.Flush()
        End If
    End Sub

    ''' <summary>Colour bars with a moving black line and the text overlays, while previewing a video device.</summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(Color.Black)
        If Not previewing OrElse Not IsVideoSignalDetected(True, False, 0, 0, 0, True) OrElse Width = 0 Then Return
        If VideoProcessing_Rotation = TVideoRotation.VideoRotation180 Then
            g.TranslateTransform(Width, Height)
            g.RotateTransform(180)
        End If
        Dim colours() As Color = {Color.White, Color.Yellow, Color.Cyan, Color.Lime, Color.Magenta, Color.Red, Color.Blue}
        Dim barWidth As Single = CSng(Width / colours.Length)
        For i As Integer = 0 To colours.Length - 1
            Using brush As New SolidBrush(colours(i))
                g.FillRectangle(brush, i * barWidth, 0, barWidth + 1, Height)
            End Using
        Next
        g.FillRectangle(Brushes.Black, (frameNumber * 4) Mod Width, 0, 6, Height)
        For Each overlay In overlays.Values
            Dim top As Single = CSng(overlay.Key * Height / VideoHeight)
            g.FillRectangle(Brushes.Black, 0, top, Width, 18)
            g.DrawString(Regex.Replace(overlay.Value, "%sys_time\[[^\]]*\]%", DateTime.Now.ToString("MM/dd/yyyy hh:mm:sstt")), Font, Brushes.White, 0, top)
        Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            StopRecording()
            frameTimer.Dispose()
            previewStartTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
