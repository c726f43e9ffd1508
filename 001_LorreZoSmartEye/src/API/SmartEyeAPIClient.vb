Option Strict Off
Option Explicit On


Namespace API
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SmartEyeAPIClient
        Inherits System.ServiceModel.ClientBase(Of LorreZo.SmartEye.API.ISmartEyeAPI)
        Implements LorreZo.SmartEye.API.ISmartEyeAPI
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function AuthenticateLogin(ByVal AccessToken As String) As Integer Implements LorreZo.SmartEye.API.ISmartEyeAPI.AuthenticateLogin
            Return MyBase.Channel.AuthenticateLogin(AccessToken)
        End Function
        
        Public Function AuthenticateLoginAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Integer) Implements LorreZo.SmartEye.API.ISmartEyeAPI.AuthenticateLoginAsync
            Return MyBase.Channel.AuthenticateLoginAsync(AccessToken)
        End Function
        
        Public Function CreateEntry(ByVal AccessToken As String, ByVal CurrentLocation As LorreZo.SmartEye.API.Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As LorreZo.SmartEye.API.Entry Implements LorreZo.SmartEye.API.ISmartEyeAPI.CreateEntry
            Return MyBase.Channel.CreateEntry(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
        End Function
        
        Public Function CreateEntryAsync(ByVal AccessToken As String, ByVal CurrentLocation As LorreZo.SmartEye.API.Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As System.Threading.Tasks.Task(Of LorreZo.SmartEye.API.Entry) Implements LorreZo.SmartEye.API.ISmartEyeAPI.CreateEntryAsync
            Return MyBase.Channel.CreateEntryAsync(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
        End Function
        
        Public Function GetLocations(ByVal AccessToken As String) As LorreZo.SmartEye.API.Location() Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetLocations
            Return MyBase.Channel.GetLocations(AccessToken)
        End Function
        
        Public Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of LorreZo.SmartEye.API.Location()) Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetLocationsAsync
            Return MyBase.Channel.GetLocationsAsync(AccessToken)
        End Function
        
        Public Function GetLocationDataFields(ByVal AccessToken As String, ByVal CurrentLocation As LorreZo.SmartEye.API.Location) As LorreZo.SmartEye.API.DataField() Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetLocationDataFields
            Return MyBase.Channel.GetLocationDataFields(AccessToken, CurrentLocation)
        End Function
        
        Public Function GetLocationDataFieldsAsync(ByVal AccessToken As String, ByVal CurrentLocation As LorreZo.SmartEye.API.Location) As System.Threading.Tasks.Task(Of LorreZo.SmartEye.API.DataField()) Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetLocationDataFieldsAsync
            Return MyBase.Channel.GetLocationDataFieldsAsync(AccessToken, CurrentLocation)
        End Function
        
        Public Sub UpdateEntryData(ByVal AccessToken As String, ByVal UpdatedEntry As LorreZo.SmartEye.API.Entry) Implements LorreZo.SmartEye.API.ISmartEyeAPI.UpdateEntryData
            MyBase.Channel.UpdateEntryData(AccessToken, UpdatedEntry)
        End Sub
        
        Public Function UpdateEntryDataAsync(ByVal AccessToken As String, ByVal UpdatedEntry As LorreZo.SmartEye.API.Entry) As System.Threading.Tasks.Task Implements LorreZo.SmartEye.API.ISmartEyeAPI.UpdateEntryDataAsync
            Return MyBase.Channel.UpdateEntryDataAsync(AccessToken, UpdatedEntry)
        End Function
        
        Public Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As LorreZo.SmartEye.API.UploadStatus Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetEntryUploadStatus
            Return MyBase.Channel.GetEntryUploadStatus(LoginID, SystemID, EntryID)
        End Function
        
        Public Function GetEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As System.Threading.Tasks.Task(Of LorreZo.SmartEye.API.UploadStatus) Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetEntryUploadStatusAsync
            Return MyBase.Channel.GetEntryUploadStatusAsync(LoginID, SystemID, EntryID)
        End Function
        
        Public Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As LorreZo.SmartEye.API.UploadStatus Implements LorreZo.SmartEye.API.ISmartEyeAPI.UpdateEntryUploadStatus
            Return MyBase.Channel.UpdateEntryUploadStatus(LoginID, SystemID, EntryID, ClientFileName, FileMD5)
        End Function
        
        Public Function UpdateEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As System.Threading.Tasks.Task(Of LorreZo.SmartEye.API.UploadStatus) Implements LorreZo.SmartEye.API.ISmartEyeAPI.UpdateEntryUploadStatusAsync
            Return MyBase.Channel.UpdateEntryUploadStatusAsync(LoginID, SystemID, EntryID, ClientFileName, FileMD5)
        End Function
        
        Public Function GetEntriesForArchival(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Data.DataTable Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetEntriesForArchival
            Return MyBase.Channel.GetEntriesForArchival(LoginToken, LocationID, StartDate, EndDate)
        End Function
        
        Public Function GetEntriesForArchivalAsync(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements LorreZo.SmartEye.API.ISmartEyeAPI.GetEntriesForArchivalAsync
            Return MyBase.Channel.GetEntriesForArchivalAsync(LoginToken, LocationID, StartDate, EndDate)
        End Function
    End Class
End Namespace
