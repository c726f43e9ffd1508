Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Helpers both programs use to reach the shared settings, the video folder and the collection.
''' </summary>
Public Module SharedUtility

    Public ReadOnly Property VideoStorageFolder As String
        Get
            Return SharedSettings.BasePath & "videos\"
        End Get
    End Property

    ''' <summary>
    ''' The saved settings, or on a first run the defaults, which are saved at once so that both
    ''' programs share one SystemID.
    ''' </summary>
    Public Function LoadSettings() As SharedSettings
        If Not File.Exists(SharedSettings.FileName) Then
            Dim defaults As New SharedSettings
            defaults.Save()
            Return defaults
        End If
        Using reader As New StreamReader(New FileStream(SharedSettings.FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return CType(New XmlSerializer(GetType(SharedSettings)).Deserialize(reader), SharedSettings)
        End Using
    End Function

    Public Function LoadVideoFileCollection(ByVal ReadOnlyMode As Boolean) As VideoFileCollection
        Dim collection As New VideoFileCollection
        collection.Load(ReadOnlyMode)
        Return collection
    End Function

    Public Function StringFromBase64(ByVal base64Text As String) As String
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(base64Text))
    End Function

End Module
