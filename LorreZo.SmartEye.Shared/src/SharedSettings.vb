Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Settings shared by the client and the archive service, kept in one file under BasePath.
''' </summary>
Public Class SharedSettings

    Public Enum OutputFileFormats
        Mp4Format = 0
        AsfFormat = 1
    End Enum

    ''' <summary>
    ''' What the archive service may do in one hour. GoodQuality is the throttled upload.
    ''' </summary>
    Public Enum HourArchiveTypes
        [Nothing] = 0
        GoodQuality = 1
        FullQuality = 2
    End Enum

    Public Class DayScheduleType
        Public Day As String = ""
        Public HourlyArchival(23) As HourArchiveTypes
    End Class

    ''' <summary>
    ''' Indexed by BandwidthThrottlingIndex; the last entry means no throttling.
    ''' </summary>
    Public Shared BandwidthThrottlingAmounts() As String = {"50KB/s", "100KB/s", "150KB/s", "200KB/s", "250KB/s", "500KB/s", "750KB/s", "1MB/s", "2MB/s", "Unlimited"}

    ''' <summary>
    ''' Data folder of both programs, ending with a separator. SMARTEYE_DATA overrides it.
    ''' </summary>
    Public Shared BasePath As String = If(Environment.GetEnvironmentVariable("SMARTEYE_DATA"), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SmartEye")).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar

    Public AccessToken As String = ""
    Public LastLocationID As Integer = -1
    Public LastOrganizationID As Integer = -1
    Public SystemID As String = Guid.NewGuid().ToString()
    Public VideoDevice As String = ""
    Public AudioDevice As String = ""
    Public AudioInputLine As String = ""
    Public AudioInputLevel As Integer = 50
    Public FlipVideoImage As Boolean = False
    Public OutputFileFormat As OutputFileFormats = OutputFileFormats.AsfFormat
    Public VideoCompressor As String = ""
    Public AudioCompressor As String = ""
    Public VideoCompressorSettings As String = ""
    Public AudioCompressorSettings As String = ""
    Public ArchivalSchedule(6) As DayScheduleType
    Public BandwidthThrottlingIndex As Integer = 9
    Public ServiceStatusUpdateInterval As Integer = 5000
    Public VerboseLogging As Boolean = False

    Public Sub New()
        For dayIndex = 0 To 6
            ArchivalSchedule(dayIndex) = New DayScheduleType With {.Day = CType(dayIndex, DayOfWeek).ToString()}
            For hourIndex = 0 To 23
                ArchivalSchedule(dayIndex).HourlyArchival(hourIndex) = HourArchiveTypes.FullQuality
            Next
        Next
    End Sub

    Public Shared ReadOnly Property FileName As String
        Get
            Return BasePath & "settings.xml"
        End Get
    End Property

    Public Sub Save()
        Directory.CreateDirectory(BasePath)
        Using writer As New StreamWriter(FileName)
            Dim serializer As New XmlSerializer(GetType(SharedSettings))
            serializer.Serialize(writer, Me)
        End Using
    End Sub

End Class
