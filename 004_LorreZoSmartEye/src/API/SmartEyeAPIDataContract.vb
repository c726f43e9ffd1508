Option Explicit On
Option Strict On

Imports System.CodeDom.Compiler
Imports System.Runtime.Serialization

Namespace API
''' <summary>
''' Field value types exchanged with the service.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")> _
Public Enum DataTypes As Integer
    
    ''' <summary>
    ''' EnumMember without a Value serializes the member name, so renaming a member changes the wire
    ''' format.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    TextValue = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    IntegerValue = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    BooleanValue = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    LongTextValue = 3
End Enum

''' <summary>
''' Upload state of an entry. EntryIDNotFound is 0, so an unset UploadStatus reads as
''' EntryIDNotFound.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="UploadStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")> _
Public Enum UploadStatus As Integer
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    EntryIDNotFound = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    NoUploadReceived = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    UploadComplete = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()> _
    InvalidUploadFound = 3
End Enum

''' <summary>
''' ConfigurationName must match the contract named in the client endpoint configuration. The data
''' contract namespaces above must match the service's.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="API.ISmartEyeAPI")>  _
Public Interface ISmartEyeAPI
    
    ''' <summary>
    ''' Each synchronous and Async pair shares one Action and ReplyAction, so both map to the same
    ''' service operation. These URIs must match the service exactly.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/AuthenticateLogin", ReplyAction:="http://tempuri.org/ISmartEyeAPI/AuthenticateLoginResponse")>  _
    Function AuthenticateLogin(ByVal AccessToken As String) As Integer
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/AuthenticateLogin", ReplyAction:="http://tempuri.org/ISmartEyeAPI/AuthenticateLoginResponse")>  _
    Function AuthenticateLoginAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Integer)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/CreateEntry", ReplyAction:="http://tempuri.org/ISmartEyeAPI/CreateEntryResponse")>  _
    Function CreateEntry(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As Entry
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/CreateEntry", ReplyAction:="http://tempuri.org/ISmartEyeAPI/CreateEntryResponse")>  _
    Function CreateEntryAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As System.Threading.Tasks.Task(Of Entry)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationsResponse")>  _
    Function GetLocations(ByVal AccessToken As String) As System.Collections.Generic.List(Of Location)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationsResponse")>  _
    Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of Location))
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
    Function GetLocationDataFields(ByVal AccessToken As String, ByVal CurrentLocation As Location) As System.Collections.Generic.List(Of DataField)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
    Function GetLocationDataFieldsAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of DataField))
    
    ''' <summary>
    ''' Not marked one-way, so callers still wait for the reply even though nothing is returned.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryData", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryDataResponse")>  _
    Sub UpdateEntryData(ByVal AccessToken As String, ByVal UpdatedEntry As Entry)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryData", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryDataResponse")>  _
    Function UpdateEntryDataAsync(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) As System.Threading.Tasks.Task
    
    ''' <summary>
    ''' The upload status operations take LoginID and SystemID instead of an access token.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatusResponse")>  _
    Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As UploadStatus
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatusResponse")>  _
    Function GetEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As System.Threading.Tasks.Task(Of UploadStatus)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatusResponse")>  _
    Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As UploadStatus
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatusResponse")>  _
    Function UpdateEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As System.Threading.Tasks.Task(Of UploadStatus)
    
    ''' <summary>
    ''' Takes LoginToken rather than AccessToken and returns a DataTable, whose columns the service
    ''' defines.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchival", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchivalResponse")>  _
    Function GetEntriesForArchival(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Data.DataTable
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchival", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchivalResponse")>  _
    Function GetEntriesForArchivalAsync(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of System.Data.DataTable)
End Interface
End Namespace
