' Stands in for the vendor's older SmartEyeServer (WCF over basicHttpBinding, the SmartEyeServer reference's ISmartEyeServer):
' the same data as the SmartEye API, with login name and password instead of a token, and VoidEntry.
Imports System.ServiceModel
Imports LorreZo.SmartEye.SmartEyeServer

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class SmartEyeServerService
    Implements ISmartEyeServer

    Private Function LoginOf(name As String, password As String) As SeedLogin
        Dim login = FindLogin(name, If(password, ""))
        If login Is Nothing Then Throw New FaultException("Invalid or inactive login name or password")
        Return login
    End Function

    Public Function AuthenticateLogin(LoginName As String, LoginPassword As String) As Integer Implements ISmartEyeServer.AuthenticateLogin
        Dim login = FindLogin(LoginName, If(LoginPassword, ""))
        Return If(login Is Nothing, -1, login.ID)
    End Function

    Public Function GetLocations(LoginName As String, LoginPassword As String) As List(Of Location) Implements ISmartEyeServer.GetLocations
        Return Recast(Of List(Of Location))(VendorData.GetLocations(LoginOf(LoginName, LoginPassword)))
    End Function

    Public Function GetLocationDataFields(LoginName As String, LoginPassword As String, CurrentLocation As Location) As List(Of DataField) Implements ISmartEyeServer.GetLocationDataFields
        Return Recast(Of List(Of DataField))(VendorData.GetDataFields(LoginOf(LoginName, LoginPassword), Recast(Of LorreZo.SmartEye.API.Location)(CurrentLocation)))
    End Function

    Public Function CreateEntry(LoginName As String, LoginPassword As String, CurrentLocation As Location, SystemID As String, ClientVersion As String, VideoDeviceUsed As String, AudioDeviceUsed As String) As Entry Implements ISmartEyeServer.CreateEntry
        Return Recast(Of Entry)(VendorData.CreateEntry(LoginOf(LoginName, LoginPassword), Recast(Of LorreZo.SmartEye.API.Location)(CurrentLocation), SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed))
    End Function

    Public Sub UpdateEntryData(LoginName As String, LoginPassword As String, UpdatedEntry As Entry) Implements ISmartEyeServer.UpdateEntryData
        VendorData.UpdateEntryData(LoginOf(LoginName, LoginPassword), Recast(Of LorreZo.SmartEye.API.Entry)(UpdatedEntry))
    End Sub

    Public Function GetEntryUploadStatus(LoginID As Integer, SystemID As String, EntryID As String) As UploadStatus Implements ISmartEyeServer.GetEntryUploadStatus
        Return CType(VendorData.UploadStatus(LoginID, SystemID, EntryID), UploadStatus)
    End Function

    Public Function UpdateEntryUploadStatus(LoginID As Integer, SystemID As String, EntryID As String, ClientFileName As String, FileMD5 As String) As UploadStatus Implements ISmartEyeServer.UpdateEntryUploadStatus
        Return CType(VendorData.UploadStatus(LoginID, SystemID, EntryID, ClientFileName, If(FileMD5, "")), UploadStatus)
    End Function

    Public Sub VoidEntry(LoginName As String, LoginPassword As String, EntryID As String) Implements ISmartEyeServer.VoidEntry
        VendorData.VoidEntry(LoginOf(LoginName, LoginPassword), EntryID)
    End Sub
End Class
