' Stands in for the vendor's SmartEye API (WCF over basicHttpBinding, contract API.ISmartEyeAPI of
' the shared library): access tokens of the sign-in stand-in, locations, data fields, entries and upload status.
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports LorreZo.SmartEye.API

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class SmartEyeAPIService
    Implements ISmartEyeAPI

    ''' <summary>The login of a token the sign-in issued; a fault for any other token.</summary>
    Private Function LoginOf(token As String) As SeedLogin
        Dim login = FindLogin(SignIn.LoginNameOf(token))
        If login Is Nothing Then Throw New FaultException("Invalid access token")
        Return login
    End Function

    Public Function AuthenticateLogin(AccessToken As String) As Integer Implements ISmartEyeAPI.AuthenticateLogin
        Dim login = FindLogin(SignIn.LoginNameOf(AccessToken))
        Return If(login Is Nothing, -1, login.ID)
    End Function

    Public Function CreateEntry(AccessToken As String, CurrentLocation As Location, SystemID As String, ClientVersion As String, VideoDeviceUsed As String, AudioDeviceUsed As String) As Entry Implements ISmartEyeAPI.CreateEntry
        Return VendorData.CreateEntry(LoginOf(AccessToken), CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
    End Function

    Public Function GetLocations(AccessToken As String) As List(Of Location) Implements ISmartEyeAPI.GetLocations
        Return VendorData.GetLocations(LoginOf(AccessToken))
    End Function

    Public Function GetLocationDataFields(AccessToken As String, CurrentLocation As Location) As List(Of DataField) Implements ISmartEyeAPI.GetLocationDataFields
        Return VendorData.GetDataFields(LoginOf(AccessToken), CurrentLocation)
    End Function

    Public Sub UpdateEntryData(AccessToken As String, UpdatedEntry As Entry) Implements ISmartEyeAPI.UpdateEntryData
        VendorData.UpdateEntryData(LoginOf(AccessToken), UpdatedEntry)
    End Sub

    Public Function GetEntryUploadStatus(LoginID As Integer, SystemID As String, EntryID As String) As UploadStatus Implements ISmartEyeAPI.GetEntryUploadStatus
        Return VendorData.UploadStatus(LoginID, SystemID, EntryID)
    End Function

    Public Function UpdateEntryUploadStatus(LoginID As Integer, SystemID As String, EntryID As String, ClientFileName As String, FileMD5 As String) As UploadStatus Implements ISmartEyeAPI.UpdateEntryUploadStatus
        Return VendorData.UploadStatus(LoginID, SystemID, EntryID, ClientFileName, If(FileMD5, ""))
    End Function

    Public Function GetEntriesForArchival(LoginToken As String, LocationID As Integer, StartDate As Date, EndDate As Date) As DataTable Implements ISmartEyeAPI.GetEntriesForArchival
        Return VendorData.EntriesForArchival(LoginOf(LoginToken), LocationID, StartDate, EndDate)
    End Function

    ' The Async twins share their Actions with the calls above; the host answers through those.
    Public Function AuthenticateLoginAsync(AccessToken As String) As Task(Of Integer) Implements ISmartEyeAPI.AuthenticateLoginAsync
        Return Task.FromResult(AuthenticateLogin(AccessToken))
    End Function

    Public Function CreateEntryAsync(AccessToken As String, CurrentLocation As Location, SystemID As String, ClientVersion As String, VideoDeviceUsed As String, AudioDeviceUsed As String) As Task(Of Entry) Implements ISmartEyeAPI.CreateEntryAsync
        Return Task.FromResult(CreateEntry(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed))
    End Function

    Public Function GetLocationsAsync(AccessToken As String) As Task(Of List(Of Location)) Implements ISmartEyeAPI.GetLocationsAsync
        Return Task.FromResult(GetLocations(AccessToken))
    End Function

    Public Function GetLocationDataFieldsAsync(AccessToken As String, CurrentLocation As Location) As Task(Of List(Of DataField)) Implements ISmartEyeAPI.GetLocationDataFieldsAsync
        Return Task.FromResult(GetLocationDataFields(AccessToken, CurrentLocation))
    End Function

    Public Function UpdateEntryDataAsync(AccessToken As String, UpdatedEntry As Entry) As Task Implements ISmartEyeAPI.UpdateEntryDataAsync
        UpdateEntryData(AccessToken, UpdatedEntry)
        Return Task.CompletedTask
    End Function

    Public Function GetEntryUploadStatusAsync(LoginID As Integer, SystemID As String, EntryID As String) As Task(Of UploadStatus) Implements ISmartEyeAPI.GetEntryUploadStatusAsync
        Return Task.FromResult(GetEntryUploadStatus(LoginID, SystemID, EntryID))
    End Function

    Public Function UpdateEntryUploadStatusAsync(LoginID As Integer, SystemID As String, EntryID As String, ClientFileName As String, FileMD5 As String) As Task(Of UploadStatus) Implements ISmartEyeAPI.UpdateEntryUploadStatusAsync
        Return Task.FromResult(UpdateEntryUploadStatus(LoginID, SystemID, EntryID, ClientFileName, FileMD5))
    End Function

    Public Function GetEntriesForArchivalAsync(LoginToken As String, LocationID As Integer, StartDate As Date, EndDate As Date) As Task(Of DataTable) Implements ISmartEyeAPI.GetEntriesForArchivalAsync
        Return Task.FromResult(GetEntriesForArchival(LoginToken, LocationID, StartDate, EndDate))
    End Function
End Class
