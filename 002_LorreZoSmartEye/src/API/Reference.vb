Namespace API
    
    ''' <summary>
    ''' Data contract for one custom value sent to and from the service. The Name and Namespace must
    ''' match the service's contract exactly, or the serializer no longer matches the element.
    ''' BooleanValue, IntegerValue and TextValue are all sent every time, and nothing in this class
    ''' ties them to DataType.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CustomField", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API"),  _
     System.SerializableAttribute()>  _
    Public Class CustomField
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of formatters driven by the Serializable
        ''' attribute. Only the data contract serializer fills and round-trips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatters driven by the Serializable attribute accept a stream that
        ''' lacks this field. The field then keeps its default, here False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BooleanValueField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataTypeField As DataTypes
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IntegerValueField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TextValueField As String
        
        ''' <summary>
        ''' Holds any members the service sends that this contract does not declare. They are
        ''' written back unchanged when the object is sent again, so newer service fields survive a
        ''' round trip.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No Order is set on the DataMember attributes, so members go on the wire in alphabetical
        ''' order. Renaming a property changes both its element name and its position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BooleanValue() As Boolean
            Get
                Return Me.BooleanValueField
            End Get
            Set
                ' PropertyChanged fires only on a real change, so assigning the same value again
                ' does not notify bound listeners.
                If (Me.BooleanValueField.Equals(value) <> true) Then
                    Me.BooleanValueField = value
                    Me.RaisePropertyChanged("BooleanValue")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataType() As DataTypes
            Get
                Return Me.DataTypeField
            End Get
            Set
                If (Me.DataTypeField.Equals(value) <> true) Then
                    Me.DataTypeField = value
                    Me.RaisePropertyChanged("DataType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ID() As Integer
            Get
                Return Me.IDField
            End Get
            Set
                If (Me.IDField.Equals(value) <> true) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IntegerValue() As Integer
            Get
                Return Me.IntegerValueField
            End Get
            Set
                If (Me.IntegerValueField.Equals(value) <> true) Then
                    Me.IntegerValueField = value
                    Me.RaisePropertyChanged("IntegerValue")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TextValue() As String
            Get
                Return Me.TextValueField
            End Get
            Set
                ' Strings are compared by reference, not by content. An equal string from another
                ' instance still counts as a change and raises PropertyChanged.
                If (Object.ReferenceEquals(Me.TextValueField, value) <> true) Then
                    Me.TextValueField = value
                    Me.RaisePropertyChanged("TextValue")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The handler is copied into a local first, so a subscriber removed between the null check
        ''' and the call cannot cause a null reference.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Describes one data field of a location, as returned by GetLocationDataFields. Unlike
    ''' CustomField.ID, its ID is a String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataField", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API"),  _
     System.SerializableAttribute()>  _
    Public Class DataField
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataTypeField As DataTypes
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsCustomField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsRequiredField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LabelField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataType() As DataTypes
            Get
                Return Me.DataTypeField
            End Get
            Set
                If (Me.DataTypeField.Equals(value) <> true) Then
                    Me.DataTypeField = value
                    Me.RaisePropertyChanged("DataType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ID() As String
            Get
                Return Me.IDField
            End Get
            Set
                ' Compared by reference as in CustomField.TextValue, so an equal but distinct
                ' string still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.IDField, value) <> true) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsCustom() As Boolean
            Get
                Return Me.IsCustomField
            End Get
            Set
                If (Me.IsCustomField.Equals(value) <> true) Then
                    Me.IsCustomField = value
                    Me.RaisePropertyChanged("IsCustom")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsRequired() As Boolean
            Get
                Return Me.IsRequiredField
            End Get
            Set
                If (Me.IsRequiredField.Equals(value) <> true) Then
                    Me.IsRequiredField = value
                    Me.RaisePropertyChanged("IsRequired")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Label() As String
            Get
                Return Me.LabelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LabelField, value) <> true) Then
                    Me.LabelField = value
                    Me.RaisePropertyChanged("Label")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' The data contract serializer sends these members by name, not by number. Renaming a member
    ''' breaks the wire format, and a name this enum lacks fails deserialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")>  _
    Public Enum DataTypes As Integer
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        TextValue = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        IntegerValue = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        BooleanValue = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LongTextValue = 3
    End Enum
    
    ''' <summary>
    ''' The GeneratedCode attribute marks this proxy as tool-produced, and hand edits are lost when
    ''' the service reference is updated. Each method forwards to the channel, which is opened on
    ''' first use. The caller owns the client and must close it, or abort it once it has faulted,
    ''' because a faulted client cannot be reused.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SmartEyeAPIClient
        Inherits System.ServiceModel.ClientBase(Of ISmartEyeAPI)
        Implements ISmartEyeAPI
        
        ''' <summary>
        ''' Reads the endpoint for ISmartEyeAPI from configuration. If configuration defines more
        ''' than one endpoint for this contract, this constructor throws and a named endpoint must
        ''' be used instead.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The endpoint's binding and behaviours come from configuration, but remoteAddress
        ''' replaces its configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses no configuration at all, so the binding and address passed in must be complete.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Each operation comes as a blocking call plus an Async form that returns a Task. Both go
        ''' through the same channel and contract.
        ''' </summary>
        Public Function AuthenticateLogin(ByVal AccessToken As String) As Integer Implements ISmartEyeAPI.AuthenticateLogin
            Return MyBase.Channel.AuthenticateLogin(AccessToken)
        End Function
        
        Public Function AuthenticateLoginAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Integer) Implements ISmartEyeAPI.AuthenticateLoginAsync
            Return MyBase.Channel.AuthenticateLoginAsync(AccessToken)
        End Function
        
        Public Function CreateEntry(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As Entry Implements ISmartEyeAPI.CreateEntry
            Return MyBase.Channel.CreateEntry(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
        End Function
        
        Public Function CreateEntryAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As System.Threading.Tasks.Task(Of Entry) Implements ISmartEyeAPI.CreateEntryAsync
            Return MyBase.Channel.CreateEntryAsync(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
        End Function
        
        Public Function GetLocations(ByVal AccessToken As String) As Location() Implements ISmartEyeAPI.GetLocations
            Return MyBase.Channel.GetLocations(AccessToken)
        End Function
        
        Public Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Location()) Implements ISmartEyeAPI.GetLocationsAsync
            Return MyBase.Channel.GetLocationsAsync(AccessToken)
        End Function
        
        Public Function GetLocationDataFields( _
                    ByVal AccessToken As String,  _
                    ByVal CurrentLocation As Location) As DataField() Implements ISmartEyeAPI.GetLocationDataFields
            Return MyBase.Channel.GetLocationDataFields(AccessToken, CurrentLocation)
        End Function
        
        Public Function GetLocationDataFieldsAsync( _
                    ByVal AccessToken As String,  _
                    ByVal CurrentLocation As Location) As System.Threading.Tasks.Task(Of DataField()) Implements ISmartEyeAPI.GetLocationDataFieldsAsync
            Return MyBase.Channel.GetLocationDataFieldsAsync(AccessToken, CurrentLocation)
        End Function
        
        Public Sub UpdateEntryData(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) Implements ISmartEyeAPI.UpdateEntryData
            MyBase.Channel.UpdateEntryData(AccessToken, UpdatedEntry)
        End Sub
        
        Public Function UpdateEntryDataAsync(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) As System.Threading.Tasks.Task Implements ISmartEyeAPI.UpdateEntryDataAsync
            Return MyBase.Channel.UpdateEntryDataAsync(AccessToken, UpdatedEntry)
        End Function
        
        ''' <summary>
        ''' These upload-status calls take the integer LoginID, while the calls above take the
        ''' AccessToken string.
        ''' </summary>
        Public Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As UploadStatus Implements ISmartEyeAPI.GetEntryUploadStatus
            Return MyBase.Channel.GetEntryUploadStatus(LoginID, SystemID, EntryID)
        End Function
        
        Public Function GetEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As System.Threading.Tasks.Task(Of UploadStatus) Implements ISmartEyeAPI.GetEntryUploadStatusAsync
            Return MyBase.Channel.GetEntryUploadStatusAsync(LoginID, SystemID, EntryID)
        End Function
        
        Public Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As UploadStatus Implements ISmartEyeAPI.UpdateEntryUploadStatus
            Return MyBase.Channel.UpdateEntryUploadStatus(LoginID, SystemID, EntryID, ClientFileName, FileMD5)
        End Function
        
        Public Function UpdateEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As System.Threading.Tasks.Task(Of UploadStatus) Implements ISmartEyeAPI.UpdateEntryUploadStatusAsync
            Return MyBase.Channel.UpdateEntryUploadStatusAsync(LoginID, SystemID, EntryID, ClientFileName, FileMD5)
        End Function
        
        ''' <summary>
        ''' Returns an untyped DataTable, so column names and types are set by the service and are
        ''' not checked by this contract.
        ''' </summary>
        Public Function GetEntriesForArchival( _
                    ByVal LoginToken As String,  _
                    ByVal LocationID As Integer,  _
                    ByVal StartDate As Date,  _
                    ByVal EndDate As Date) As System.Data.DataTable Implements ISmartEyeAPI.GetEntriesForArchival
            Return MyBase.Channel.GetEntriesForArchival(LoginToken, LocationID, StartDate, EndDate)
        End Function
        
        Public Function GetEntriesForArchivalAsync( _
                    ByVal LoginToken As String,  _
                    ByVal LocationID As Integer,  _
                    ByVal StartDate As Date,  _
                    ByVal EndDate As Date) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements ISmartEyeAPI.GetEntriesForArchivalAsync
            Return MyBase.Channel.GetEntriesForArchivalAsync(LoginToken, LocationID, StartDate, EndDate)
        End Function
    End Class
End Namespace
