Option Strict On
Option Explicit On


Namespace API
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="API.ISmartEyeAPI")>  _
    Public Interface ISmartEyeAPI
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/AuthenticateLogin", ReplyAction:="http://tempuri.org/ISmartEyeAPI/AuthenticateLoginResponse")>  _
        Function AuthenticateLogin(ByVal AccessToken As String) As Integer
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/AuthenticateLogin", ReplyAction:="http://tempuri.org/ISmartEyeAPI/AuthenticateLoginResponse")>  _
        Function AuthenticateLoginAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Integer)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/CreateEntry", ReplyAction:="http://tempuri.org/ISmartEyeAPI/CreateEntryResponse")>  _
        Function CreateEntry(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As Entry
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/CreateEntry", ReplyAction:="http://tempuri.org/ISmartEyeAPI/CreateEntryResponse")>  _
        Function CreateEntryAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As System.Threading.Tasks.Task(Of Entry)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationsResponse")>  _
        Function GetLocations(ByVal AccessToken As String) As Location()
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationsResponse")>  _
        Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Location())
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
        Function GetLocationDataFields(ByVal AccessToken As String, ByVal CurrentLocation As Location) As DataField()
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
        Function GetLocationDataFieldsAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location) As System.Threading.Tasks.Task(Of DataField())
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryData", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryDataResponse")>  _
        Sub UpdateEntryData(ByVal AccessToken As String, ByVal UpdatedEntry As Entry)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryData", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryDataResponse")>  _
        Function UpdateEntryDataAsync(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) As System.Threading.Tasks.Task
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatusResponse")>  _
        Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As UploadStatus
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntryUploadStatusResponse")>  _
        Function GetEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As System.Threading.Tasks.Task(Of UploadStatus)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatusResponse")>  _
        Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As UploadStatus
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeAPI/UpdateEntryUploadStatusResponse")>  _
        Function UpdateEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As System.Threading.Tasks.Task(Of UploadStatus)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchival", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchivalResponse")>  _
        Function GetEntriesForArchival(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Data.DataTable
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchival", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetEntriesForArchivalResponse")>  _
        Function GetEntriesForArchivalAsync(ByVal LoginToken As String, ByVal LocationID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of System.Data.DataTable)
    End Interface
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UploadStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")>  _
    Public Enum UploadStatus As Integer
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        EntryIDNotFound = 0
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        NoUploadReceived = 1
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        UploadComplete = 2
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        InvalidUploadFound = 3
    End Enum
    
End Namespace
