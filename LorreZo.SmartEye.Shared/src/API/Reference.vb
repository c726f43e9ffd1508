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
        Function GetLocations(ByVal AccessToken As String) As System.Collections.Generic.List(Of Location)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationsResponse")>  _
        Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of Location))
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
        Function GetLocationDataFields(ByVal AccessToken As String, ByVal CurrentLocation As Location) As System.Collections.Generic.List(Of DataField)
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeAPI/GetLocationDataFieldsResponse")>  _
        Function GetLocationDataFieldsAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of DataField))
        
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
        
        ''' <summary>
        ''' DataType is what puts this on the wire; the field only backs it. If a stream from a
        ''' formatter driven by the Serializable attribute lacks it, the field keeps the default
        ''' DataTypes value 0, which is TextValue, so a missing type reads as text.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataTypeField As DataTypes
        
        ''' <summary>
        ''' Defaults to 0 when no value arrives, so a CustomField built locally and never given an
        ''' ID goes out with ID 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As Integer
        
        ''' <summary>
        ''' Stored apart from TextValueField and BooleanValueField. Setting DataType to IntegerValue
        ''' neither fills this field nor clears the other two, and an IntegerValue never assigned is
        ''' sent as 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IntegerValueField As Integer
        
        ''' <summary>
        ''' Unlike the value-typed fields, this defaults to Nothing, so code reading TextValue must
        ''' allow for Nothing when the service or a stream left it out.
        ''' </summary>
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
                ' Returns the stored object itself. The data contract serializer assigns it
                ' through the setter while reading and reads it back here while writing.
                Return Me.extensionDataField
            End Get
            Set
                ' No PropertyChanged is raised here, unlike every DataMember property. Assigning
                ' Nothing drops the unknown members kept from the last read, and they are then not
                ' sent back.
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
                    ' The string must equal the property name exactly. A listener that filters on
                    ' PropertyName would otherwise never see the change.
                    Me.RaisePropertyChanged("BooleanValue")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the type tag only. Nothing here converts or checks the three value properties when
        ''' the tag changes, so switching from TextValue to IntegerValue leaves TextValue as it was.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataType() As DataTypes
            Get
                Return Me.DataTypeField
            End Get
            Set
                ' DataTypes is an Integer enum, so Equals compares the underlying numbers:
                ' assigning IntegerValue (1) over IntegerValue (1) raises nothing. There is no
                ' range check, so any Integer cast to DataTypes is stored as given.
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
                ' Compared by value: setting 5 over 5 is silent, while setting 5 over the default
                ' 0 raises one PropertyChanged for "ID".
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
                ' Value comparison as for ID, and it runs whatever DataType holds, so IntegerValue
                ' can change and notify while the tag says TextValue.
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
                    ' Nothing is a valid value here. Setting Nothing over a string raises the
                    ' event, and setting Nothing over Nothing does not, because ReferenceEquals of
                    ' two Nothing references is True.
                    Me.TextValueField = value
                    Me.RaisePropertyChanged("TextValue")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic creates a hidden PropertyChangedEvent field for this event.
        ''' RaisePropertyChanged reads that field directly, and it stays Nothing until the first
        ''' handler is added.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The handler is copied into a local first, so a subscriber removed between the null check
        ''' and the call cannot cause a null reference.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no handler attached the delegate is Nothing and the call is skipped. An unbound
            ' object then pays only for the comparison in each setter.
            If (Not (propertyChanged) Is Nothing) Then
                ' Every handler in the delegate runs synchronously on the thread that set the
                ' property, with Me as sender. A handler that throws ends the setter after the
                ' field has already changed, and the handlers after it do not run.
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
        
        ''' <summary>
        ''' Same rule as in CustomField: kept out of streams written by formatters driven by the
        ''' Serializable attribute, and filled only by the data contract serializer with members
        ''' this contract does not name.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A missing value leaves the default 0, so the field reads as TextValue, as in
        ''' CustomField.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataTypeField As DataTypes
        
        ''' <summary>
        ''' A String defaulting to Nothing, so a DataField without an ID can exist. Code that looks
        ''' fields up by ID must allow for Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        ''' <summary>
        ''' This is the backing field of the IsCustom property and not a member of its own; it
        ''' follows the same "Field" suffix as every other backing field here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsCustomField As Boolean
        
        ''' <summary>
        ''' Defaults to False, so a field whose flag is missing from a stream reads as not required.
        ''' No member of this class checks that a required value was given.
        ''' </summary>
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
                ' Raises no PropertyChanged, the same as CustomField.ExtensionData.
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataType() As DataTypes
            Get
                Return Me.DataTypeField
            End Get
            Set
                ' Value comparison on the enum, as in CustomField.DataType. No range check is
                ' made.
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
                ' Boolean compared by value: setting True twice raises one event.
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
                ' Compared by reference. A label rebuilt with the same text, for example by
                ' concatenation, still raises PropertyChanged for "Label".
                If (Object.ReferenceEquals(Me.LabelField, value) <> true) Then
                    Me.LabelField = value
                    Me.RaisePropertyChanged("Label")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same body as CustomField.RaisePropertyChanged. Each class has its own copy, because
            ' these classes share no base type other than Object.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' One location of an organization, as returned by GetLocations and passed back to the entry and data field calls.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Location", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API"),  _
     System.SerializableAttribute()>  _
    Public Class Location
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown members from the service are kept here and written back when this Location goes
        ''' out again as CurrentLocation.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' An Integer defaulting to 0. GetEntriesForArchival takes a LocationID Integer on its own,
        ''' while CreateEntry and GetLocationDataFields take the whole Location.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocationIDField As Integer
        
        ''' <summary>
        ''' Defaults to Nothing, like each String field here, when the value is missing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocationNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrganizationIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrganizationNameField As String
        
        ''' <summary>
        ''' Held as data only. No setter or method in this class refuses changes when the flag is
        ''' True.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReadOnlyAccessField As Boolean
        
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
        Public Property LocationID() As Integer
            Get
                Return Me.LocationIDField
            End Get
            Set
                ' Compared by value, so assigning 0 to a new Location raises nothing, since 0 is
                ' already the default.
                If (Me.LocationIDField.Equals(value) <> true) Then
                    Me.LocationIDField = value
                    Me.RaisePropertyChanged("LocationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LocationName() As String
            Get
                Return Me.LocationNameField
            End Get
            Set
                ' Compared by reference, so a name with the same text from a new call to
                ' GetLocations still counts as a change.
                If (Object.ReferenceEquals(Me.LocationNameField, value) <> true) Then
                    Me.LocationNameField = value
                    Me.RaisePropertyChanged("LocationName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrganizationID() As Integer
            Get
                Return Me.OrganizationIDField
            End Get
            Set
                ' Value comparison, same as LocationID.
                If (Me.OrganizationIDField.Equals(value) <> true) Then
                    Me.OrganizationIDField = value
                    Me.RaisePropertyChanged("OrganizationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrganizationName() As String
            Get
                Return Me.OrganizationNameField
            End Get
            Set
                ' Reference comparison, same as LocationName.
                If (Object.ReferenceEquals(Me.OrganizationNameField, value) <> true) Then
                    Me.OrganizationNameField = value
                    Me.RaisePropertyChanged("OrganizationName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReadOnlyAccess() As Boolean
            Get
                Return Me.ReadOnlyAccessField
            End Get
            Set
                ' Value comparison: False assigned to a new Location raises nothing.
                If (Me.ReadOnlyAccessField.Equals(value) <> true) Then
                    Me.ReadOnlyAccessField = value
                    Me.RaisePropertyChanged("ReadOnlyAccess")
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
    ''' One recorded transaction, created by CreateEntry and sent back with its data by UpdateEntryData.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Entry", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API"),  _
     System.SerializableAttribute()>  _
    Public Class Entry
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown members of an Entry kept here go back to the service with UpdateEntryData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to Nothing, so code adding custom values to a new Entry must assign a list
        ''' before calling Add.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomFieldsField As System.Collections.Generic.List(Of CustomField)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DealNumberField As String
        
        ''' <summary>
        ''' A String, as is the EntryID parameter of the upload-status calls. It stays Nothing until
        ''' something assigns it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntryIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotesField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StockNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VehicleMakeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VehicleModelField As String
        
        ''' <summary>
        ''' Defaults to 0 when no year is sent, so 0 cannot be told apart from a year that was never
        ''' set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VehicleYearField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VidCapFileNameField As String
        
        ''' <summary>
        ''' A String, not a number. This class enforces no unit or format, and whatever text is
        ''' stored is sent as it is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VidCapFileSizeField As String
        
        ''' <summary>
        ''' An Integer defaulting to 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VideoLengthInSecondsField As Integer
        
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
        Public Property CustomFields() As System.Collections.Generic.List(Of CustomField)
            Get
                Return Me.CustomFieldsField
            End Get
            Set
                ' Only replacing the list with another instance raises PropertyChanged. Add,
                ' Remove or Clear on the current list change the Entry with no notification,
                ' because List(Of T) raises no change events.
                If (Object.ReferenceEquals(Me.CustomFieldsField, value) <> true) Then
                    Me.CustomFieldsField = value
                    Me.RaisePropertyChanged("CustomFields")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DealNumber() As String
            Get
                Return Me.DealNumberField
            End Get
            Set
                ' Reference comparison, as in each String property of Entry: equal text in a new
                ' string object still raises the event.
                If (Object.ReferenceEquals(Me.DealNumberField, value) <> true) Then
                    Me.DealNumberField = value
                    Me.RaisePropertyChanged("DealNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EntryID() As String
            Get
                Return Me.EntryIDField
            End Get
            Set
                ' Assigning the same EntryID instance again is silent. A copy of that string, such
                ' as one from a new reply, raises "EntryID".
                If (Object.ReferenceEquals(Me.EntryIDField, value) <> true) Then
                    Me.EntryIDField = value
                    Me.RaisePropertyChanged("EntryID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Notes() As String
            Get
                Return Me.NotesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotesField, value) <> true) Then
                    Me.NotesField = value
                    Me.RaisePropertyChanged("Notes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StockNumber() As String
            Get
                Return Me.StockNumberField
            End Get
            Set
                ' Same reference rule as DealNumber.
                If (Object.ReferenceEquals(Me.StockNumberField, value) <> true) Then
                    Me.StockNumberField = value
                    Me.RaisePropertyChanged("StockNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VehicleMake() As String
            Get
                Return Me.VehicleMakeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VehicleMakeField, value) <> true) Then
                    Me.VehicleMakeField = value
                    Me.RaisePropertyChanged("VehicleMake")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VehicleModel() As String
            Get
                Return Me.VehicleModelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VehicleModelField, value) <> true) Then
                    Me.VehicleModelField = value
                    Me.RaisePropertyChanged("VehicleModel")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VehicleYear() As Integer
            Get
                Return Me.VehicleYearField
            End Get
            Set
                ' Value comparison: assigning the same number twice raises the event at most once.
                If (Me.VehicleYearField.Equals(value) <> true) Then
                    Me.VehicleYearField = value
                    Me.RaisePropertyChanged("VehicleYear")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VidCapFileName() As String
            Get
                Return Me.VidCapFileNameField
            End Get
            Set
                ' Reference rule again: a file name built anew with the same text still notifies.
                If (Object.ReferenceEquals(Me.VidCapFileNameField, value) <> true) Then
                    Me.VidCapFileNameField = value
                    Me.RaisePropertyChanged("VidCapFileName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VidCapFileSize() As String
            Get
                Return Me.VidCapFileSizeField
            End Get
            Set
                ' Because the size is a String, a change is detected by reference only.
                If (Object.ReferenceEquals(Me.VidCapFileSizeField, value) <> true) Then
                    Me.VidCapFileSizeField = value
                    Me.RaisePropertyChanged("VidCapFileSize")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VideoLengthInSeconds() As Integer
            Get
                Return Me.VideoLengthInSecondsField
            End Get
            Set
                ' Value comparison: 0 on a new Entry is the default, so it raises nothing.
                If (Me.VideoLengthInSecondsField.Equals(value) <> true) Then
                    Me.VideoLengthInSecondsField = value
                    Me.RaisePropertyChanged("VideoLengthInSeconds")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Same raise as in CustomField, with Me as the sender.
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
        
        ''' <summary>
        ''' 0 is also the default of any DataTypes field, so a DataType never set reads as
        ''' TextValue.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        TextValue = 0
        
        ''' <summary>
        ''' The numbers matter only inside this process, for example when an Integer is cast to
        ''' DataTypes. The wire carries the member names.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        IntegerValue = 1
        
        ''' <summary>
        ''' Matches the BooleanValue property of CustomField by name only; nothing in the code joins
        ''' the two.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        BooleanValue = 2
        
        ''' <summary>
        ''' CustomField has TextValue, IntegerValue and BooleanValue but no property named for this
        ''' member.
        ''' </summary>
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
            ' The name must match a configured endpoint for this contract. If it does not, the
            ' ClientBase constructor throws.
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The endpoint's binding and behaviours come from configuration, but remoteAddress
        ''' replaces its configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            ' The string is made into an EndpointAddress, so it must be a valid absolute URI or
            ' construction throws.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Same as the string form, but the EndpointAddress is built by the caller and can
            ' carry an identity and headers.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses no configuration at all, so the binding and address passed in must be complete.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' No configuration file is read, so nothing from app settings changes the binding or
            ' the address.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Each operation comes as a blocking call plus an Async form that returns a Task. Both go
        ''' through the same channel and contract.
        ''' </summary>
        Public Function AuthenticateLogin(ByVal AccessToken As String) As Integer Implements ISmartEyeAPI.AuthenticateLogin
            ' The blocking call runs through WithoutSynchronizationContext. A fault or timeout
            ' comes out as an exception after the helper's Finally has restored the caller's
            ' context.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.AuthenticateLogin(AccessToken))
        End Function
        
        Public Function AuthenticateLoginAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of Integer) Implements ISmartEyeAPI.AuthenticateLoginAsync
            ' The Async forms skip the helper. The caller's SynchronizationContext stays in place,
            ' and an Await on the returned task resumes on it.
            Return MyBase.Channel.AuthenticateLoginAsync(AccessToken)
        End Function
        
        Public Function CreateEntry(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As Entry Implements ISmartEyeAPI.CreateEntry
            ' CurrentLocation is sent as a serialized copy. Changes the service makes come back
            ' only in the returned Entry, never in the caller's Location object.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.CreateEntry(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed))
        End Function
        
        Public Function CreateEntryAsync(ByVal AccessToken As String, ByVal CurrentLocation As Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As System.Threading.Tasks.Task(Of Entry) Implements ISmartEyeAPI.CreateEntryAsync
            ' Same request as CreateEntry, returning a Task of Entry without clearing the context.
            Return MyBase.Channel.CreateEntryAsync(AccessToken, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
        End Function
        
        Public Function GetLocations(ByVal AccessToken As String) As System.Collections.Generic.List(Of Location) Implements ISmartEyeAPI.GetLocations
            ' The list is deserialized fresh on each call, so its Location objects are new
            ' instances. Reference comparisons with an earlier result fail even for the same
            ' location.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.GetLocations(AccessToken))
        End Function
        
        Public Function GetLocationsAsync(ByVal AccessToken As String) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of Location)) Implements ISmartEyeAPI.GetLocationsAsync
            ' Returns a Task of List(Of Location) and leaves the caller's context in place.
            Return MyBase.Channel.GetLocationsAsync(AccessToken)
        End Function
        
        Public Function GetLocationDataFields( _
                    ByVal AccessToken As String,  _
                    ByVal CurrentLocation As Location) As System.Collections.Generic.List(Of DataField) Implements ISmartEyeAPI.GetLocationDataFields
            ' Sends the chosen Location and returns new DataField objects; the list is whatever
            ' the service sends back.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.GetLocationDataFields(AccessToken, CurrentLocation))
        End Function
        
        Public Function GetLocationDataFieldsAsync( _
                    ByVal AccessToken As String,  _
                    ByVal CurrentLocation As Location) As System.Threading.Tasks.Task(Of System.Collections.Generic.List(Of DataField)) Implements ISmartEyeAPI.GetLocationDataFieldsAsync
            ' Returns a Task of List(Of DataField) and leaves the caller's context in place.
            Return MyBase.Channel.GetLocationDataFieldsAsync(AccessToken, CurrentLocation)
        End Function
        
        Public Sub UpdateEntryData(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) Implements ISmartEyeAPI.UpdateEntryData
            ' The helper takes only a Func(Of T), so this Sub wraps the void call in a function.
            WithoutSynchronizationContext(Function()
                                              MyBase.Channel.UpdateEntryData(AccessToken, UpdatedEntry)
                                              ' The True exists only to satisfy Func(Of Boolean)
                                              ' and is discarded by the Sub.
                                              Return True
                                          End Function)
        End Sub
        
        Public Function UpdateEntryDataAsync(ByVal AccessToken As String, ByVal UpdatedEntry As Entry) As System.Threading.Tasks.Task Implements ISmartEyeAPI.UpdateEntryDataAsync
            ' Returns a non-generic Task. A service fault shows up only when the task is awaited
            ' or waited on.
            Return MyBase.Channel.UpdateEntryDataAsync(AccessToken, UpdatedEntry)
        End Function
        
        ''' <summary>
        ''' These upload-status calls take the integer LoginID, while the calls above take the
        ''' AccessToken string.
        ''' </summary>
        Public Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As UploadStatus Implements ISmartEyeAPI.GetEntryUploadStatus
            ' The reply is one of the four UploadStatus members. EntryIDNotFound is also the value
            ' of a default UploadStatus, so an unset variable looks like that answer.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.GetEntryUploadStatus(LoginID, SystemID, EntryID))
        End Function
        
        Public Function GetEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As System.Threading.Tasks.Task(Of UploadStatus) Implements ISmartEyeAPI.GetEntryUploadStatusAsync
            ' Returns a Task of UploadStatus and leaves the caller's context in place.
            Return MyBase.Channel.GetEntryUploadStatusAsync(LoginID, SystemID, EntryID)
        End Function
        
        Public Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As UploadStatus Implements ISmartEyeAPI.UpdateEntryUploadStatus
            ' ClientFileName and FileMD5 are forwarded exactly as given. This client computes no
            ' hash and checks no file.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.UpdateEntryUploadStatus(LoginID, SystemID, EntryID, ClientFileName, FileMD5))
        End Function
        
        Public Function UpdateEntryUploadStatusAsync(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As System.Threading.Tasks.Task(Of UploadStatus) Implements ISmartEyeAPI.UpdateEntryUploadStatusAsync
            ' Returns a Task of UploadStatus and leaves the caller's context in place.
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
            ' StartDate and EndDate go out as given. The serializer writes each Date with its
            ' Kind, so Local, Utc and Unspecified values of the same clock time are sent
            ' differently.
            Return WithoutSynchronizationContext(Function() MyBase.Channel.GetEntriesForArchival(LoginToken, LocationID, StartDate, EndDate))
        End Function
        
        Public Function GetEntriesForArchivalAsync( _
                    ByVal LoginToken As String,  _
                    ByVal LocationID As Integer,  _
                    ByVal StartDate As Date,  _
                    ByVal EndDate As Date) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements ISmartEyeAPI.GetEntriesForArchivalAsync
            ' Returns a Task of DataTable and leaves the caller's context in place.
            Return MyBase.Channel.GetEntriesForArchivalAsync(LoginToken, LocationID, StartDate, EndDate)
        End Function
        
        ''' <summary>
        ''' Under Mono a blocking call over HTTP made with a window's SynchronizationContext in place
        ''' can hang until the timeout, so each one runs with none; the caller's is put back after.
        ''' </summary>
        Private Function WithoutSynchronizationContext(Of T)(ByVal operation As System.Func(Of T)) As T
            ' Captured before it is cleared. It may already be Nothing, as on a thread-pool
            ' thread, and is then restored as Nothing.
            Dim callerContext As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
            ' SynchronizationContext.Current belongs to the current thread only, so other threads
            ' keep theirs during the call.
            System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                ' The operation runs on this same thread and blocks it. Its result is held while
                ' Finally runs and then returned.
                Return operation()
            Finally
                ' Finally also runs when the call throws. Without it, a faulted or timed-out call
                ' would leave the thread with no context, and later Await continuations there
                ' would no longer be posted back to it.
                System.Threading.SynchronizationContext.SetSynchronizationContext(callerContext)
            End Try
        End Function
    End Class
End Namespace
