Imports System.IO

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points SharedSettings.BasePath at a new empty folder for each test class that uses it.
''' </summary>
Public Class TemporaryBasePath
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "smarteye-test-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(Folder)
        SharedSettings.BasePath = Folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' Run as a process of its own (mono SmartEye.Tests.exe FILE), this records to FILE through the
''' capture device as Capture does, until its standard input closes: a recording another process
''' still writes.
''' </summary>
Public Module RecordingProcess
    Public Sub Main(arguments() As String)
        Using grabber As New VidGrab.VideoGrabber With {.RecordingFileName = arguments(0)}
            grabber.StartRecording()
            Console.WriteLine("recording")
            Console.In.ReadToEnd()
        End Using
    End Sub

    ''' <summary>Starts such a process and returns once it records; closing its input ends it.</summary>
    Public Function Start(fileName As String) As Process
        Dim recorder = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmartEye.Tests.exe") & """ """ & fileName & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        Xunit.Assert.Equal("recording", recorder.StandardOutput.ReadLine())
        Return recorder
    End Function
End Module
