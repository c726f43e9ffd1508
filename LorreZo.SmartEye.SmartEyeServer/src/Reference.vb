' Client-side types for calling the ISmartEyeServer WCF service: four data contract classes
' (Location, DataField, Entry, CustomField) and two enums that travel by value, the operation
' contract interface, and SmartEyeServerClient, whose methods each pass their arguments to the
' ClientBase channel and return the deserialized reply. Each data class keeps one private field
' per member behind a DataMember property. Each setter stores the new value and raises
' PropertyChanged only when it differs: Integer, Boolean and enum values are compared by value,
' and strings and lists by reference. An ExtensionData slot keeps members the local type lacks, so
' they survive a round trip. The signatures link the calls: a Location from GetLocations goes into
' GetLocationDataFields and CreateEntry, the Entry that CreateEntry returns goes back through
' UpdateEntryData, and its EntryID string keys the upload-status calls and VoidEntry.
Option Strict On
Option Explicit On



''' <summary>
''' One location as returned by GetLocations and passed back to GetLocationDataFields and
''' CreateEntry, carrying its organization's ID and name and a ReadOnlyAccess flag. The explicit
''' DataContract Name and Namespace fix its wire identity, so the class name can change locally
''' without breaking the exchange. Serializable also lets the classic formatters handle it, and
''' DebuggerStepThrough makes the debugger skip over its members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Location", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server"),  _
 System.SerializableAttribute()>  _
Public Class Location
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds XML members the service sends that this class has no property for; the data contract
    ''' serializer fills and rereads it through ExtensionData, so a Location sent back carries them
    ''' unchanged. NonSerialized keeps it out of output from the Serializable-attribute formatters.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField matters only for the Serializable-attribute formatters: a stream lacking this
    ''' field still deserializes, leaving LocationIDField at 0. On the data contract path every
    ''' DataMember here is already optional, because IsRequired is never set.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocationIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocationNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OrganizationIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OrganizationNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReadOnlyAccessField As Boolean
    
    ''' <summary>
    ''' Browsable(False) hides ExtensionData from property grids and designer binding lists, so it
    ''' does not show up as a column when Location objects are bound to a grid.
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
    ''' With no Name given, DataMember uses the property name as the element name, so renaming
    ''' LocationID or any sibling property changes the wire format and the service's value would no
    ''' longer land in it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LocationID() As Integer
        Get
            Return Me.LocationIDField
        End Get
        Set
            ' Integer.Equals compares by value, so assigning the current value raises nothing:
            ' LocationID 5 set to 5 stays silent, while 5 set to 7 stores 7 and raises
            ' PropertyChanged("LocationID").
            If (Me.LocationIDField.Equals(value) <> true) Then
                Me.LocationIDField = value
                ' The literal must spell the property name exactly, because bindings match on it;
                ' a rename that leaves this string behind silently stops UI refreshes for the
                ' property.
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
            ' Strings are compared by reference, not content: setting LocationName to a different
            ' String instance with the same text still raises the event, whereas assigning Nothing
            ' over Nothing, or the very same instance, does not.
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
            ' Boolean comparison by value: ReadOnlyAccess going from False to True raises one
            ' event, and assigning True again raises none.
            If (Me.ReadOnlyAccessField.Equals(value) <> true) Then
                Me.ReadOnlyAccessField = value
                Me.RaisePropertyChanged("ReadOnlyAccess")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Event required by INotifyPropertyChanged; each DataMember setter raises it when its stored
    ''' value changes, and ExtensionData never does.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so derived classes can raise the event for their own members; RaiseEvent with no
    ''' handlers attached does nothing, so setters work before anyone subscribes.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Describes one field definition for a location, as returned in the list from
''' GetLocationDataFields: a DataTypes kind, a string ID, a Label and IsCustom and IsRequired flags.
''' The class enforces nothing about these values and only carries them between client and service.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataField", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server"),  _
 System.SerializableAttribute()>  _
Public Class DataField
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Reads as 0, which is DataTypes.TextValue, when the member is never assigned, so an absent
    ''' type looks like text rather than an error.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTypeField As DataTypes
    
    ''' <summary>
    ''' ID is a String here, while CustomField.ID is an Integer, so code matching a DataField to a
    ''' CustomField has to convert one side.
    ''' </summary>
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
            ' Enum Equals compares type and underlying value, so reassigning the same DataTypes
            ' member raises no event.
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
            ' Reference comparison again: an ID string built afresh, for example by concatenation,
            ' counts as a change even when its text matches the stored one.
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
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' The record that CreateEntry returns and UpdateEntryData sends back. It holds first and last
''' name, deal and stock numbers, vehicle make, model and year, notes, the VidCap file name and
''' size, the video length, two identifiers (the string EntryID and the integer tblEntriesID) and a
''' list of CustomField values.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Entry", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server"),  _
 System.SerializableAttribute()>  _
Public Class Entry
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' May be Nothing when the service sends no list, so iterate only after a check. Because the
    ''' setter compares references, adding to or removing from the existing list raises no
    ''' PropertyChanged; only assigning a different List instance does.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CustomFieldsField As System.Collections.Generic.List(Of CustomField)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DealNumberField As String
    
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
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VehicleYearField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VidCapFileNameField As String
    
    ''' <summary>
    ''' VidCapFileSize is a String, not a number, so any size arithmetic needs parsing first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VidCapFileSizeField As String
    
    ''' <summary>
    ''' Whole seconds as an Integer: a 2 minute 30 second clip is 150, and an omitted member reads
    ''' as 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VideoLengthInSecondsField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private tblEntriesIDField As Integer
    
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
            If (Object.ReferenceEquals(Me.CustomFieldsField, value) <> true) Then
                Me.CustomFieldsField = value
                Me.RaisePropertyChanged("CustomFields")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DealNumber and StockNumber are Strings, so leading zeros and letters pass through unchanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DealNumber() As String
        Get
            Return Me.DealNumberField
        End Get
        Set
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
            ' EntryID is the string key that GetEntryUploadStatus, UpdateEntryUploadStatus and
            ' VoidEntry take; a freshly constructed Entry holds Nothing here until it is set.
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
            ' Compared by value; 0 is also what an unset year holds, so this class cannot tell 0
            ' apart from "not sent".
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
            If (Me.VideoLengthInSecondsField.Equals(value) <> true) Then
                Me.VideoLengthInSecondsField = value
                Me.RaisePropertyChanged("VideoLengthInSeconds")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DataMember uses the exact property name, so the lower-case tbl prefix is part of the wire
    ''' element name and must stay.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property tblEntriesID() As Integer
        Get
            Return Me.tblEntriesIDField
        End Get
        Set
            If (Me.tblEntriesIDField.Equals(value) <> true) Then
                Me.tblEntriesIDField = value
                Me.RaisePropertyChanged("tblEntriesID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One custom value attached to an Entry through its CustomFields list, with separate BooleanValue,
''' IntegerValue and TextValue slots plus a DataType. Nothing in this class ties DataType to which
''' slot holds data, and all three slots are serialized every time, so unused ones travel with their
''' defaults of False, 0 and Nothing.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CustomField", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server"),  _
 System.SerializableAttribute()>  _
Public Class CustomField
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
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
    Public Property BooleanValue() As Boolean
        Get
            Return Me.BooleanValueField
        End Get
        Set
            ' The setters do not check the kind, so changing BooleanValue raises its event even
            ' when DataType is not BooleanValue.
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
            ' Integer compared by value; an unset ID reads as 0, which this class cannot
            ' distinguish from a real 0.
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
            If (Object.ReferenceEquals(Me.TextValueField, value) <> true) Then
                Me.TextValueField = value
                Me.RaisePropertyChanged("TextValue")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Proxy that implements ISmartEyeServer by passing each call to the ClientBase channel. The
''' channel serializes the arguments, sends the request and blocks until the reply or a fault
''' arrives. Once a communication failure faults the instance it cannot be reused; it has to be
''' aborted and a new client created.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SmartEyeServerClient
    Inherits System.ServiceModel.ClientBase(Of LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer)
    Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer
    
    ''' <summary>
    ''' Uses the single client endpoint in configuration whose contract is
    ''' SmartEyeServer.ISmartEyeServer, the ConfigurationName set on the interface. Construction
    ''' throws when configuration holds no such endpoint or more than one.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects a named endpoint element from configuration, which is needed when several endpoints
    ''' share the contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes binding and settings from the named endpoint element but replaces its address with
    ''' remoteAddress, given here as a string.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration at all: both binding and address are supplied in code.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Returns the Integer the service computes for these credentials; the upload-status calls take
    ''' an Integer LoginID of the same type. The channel opens on first use, so connection errors
    ''' surface on this first call rather than at construction.
    ''' </summary>
    Public Function AuthenticateLogin(ByVal LoginName As String, ByVal LoginPassword As String) As Integer Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.AuthenticateLogin
        Return MyBase.Channel.AuthenticateLogin(LoginName, LoginPassword)
    End Function
    
    ''' <summary>
    ''' The list is a fresh deserialized copy; editing its Location objects changes nothing on the
    ''' service until one is passed back in another call.
    ''' </summary>
    Public Function GetLocations(ByVal LoginName As String, ByVal LoginPassword As String) As System.Collections.Generic.List(Of LorreZo.SmartEye.SmartEyeServer.Location) Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.GetLocations
        Return MyBase.Channel.GetLocations(LoginName, LoginPassword)
    End Function
    
    ''' <summary>
    ''' CurrentLocation is serialized by value, including any ExtensionData it picked up when
    ''' GetLocations returned it.
    ''' </summary>
    Public Function GetLocationDataFields(ByVal LoginName As String, ByVal LoginPassword As String, ByVal CurrentLocation As LorreZo.SmartEye.SmartEyeServer.Location) As System.Collections.Generic.List(Of LorreZo.SmartEye.SmartEyeServer.DataField) Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.GetLocationDataFields
        Return MyBase.Channel.GetLocationDataFields(LoginName, LoginPassword, CurrentLocation)
    End Function
    
    ''' <summary>
    ''' Sends the location together with SystemID, ClientVersion and the two device strings, and
    ''' gets back a new Entry built by the service.
    ''' </summary>
    Public Function CreateEntry(ByVal LoginName As String, ByVal LoginPassword As String, ByVal CurrentLocation As LorreZo.SmartEye.SmartEyeServer.Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As LorreZo.SmartEye.SmartEyeServer.Entry Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.CreateEntry
        Return MyBase.Channel.CreateEntry(LoginName, LoginPassword, CurrentLocation, SystemID, ClientVersion, VideoDeviceUsed, AudioDeviceUsed)
    End Function
    
    ''' <summary>
    ''' Although this is a Sub, the operation has a ReplyAction and is not one-way, so the call
    ''' still waits for the service's empty reply and service faults arrive here as exceptions.
    ''' </summary>
    Public Sub UpdateEntryData(ByVal LoginName As String, ByVal LoginPassword As String, ByVal UpdatedEntry As LorreZo.SmartEye.SmartEyeServer.Entry) Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.UpdateEntryData
        MyBase.Channel.UpdateEntryData(LoginName, LoginPassword, UpdatedEntry)
    End Sub
    
    ''' <summary>
    ''' Keyed by LoginID, SystemID and EntryID instead of name and password; the answer is one of
    ''' the four UploadStatus values.
    ''' </summary>
    Public Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As LorreZo.SmartEye.SmartEyeServer.UploadStatus Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.GetEntryUploadStatus
        Return MyBase.Channel.GetEntryUploadStatus(LoginID, SystemID, EntryID)
    End Function
    
    ''' <summary>
    ''' ClientFileName and FileMD5 are passed through exactly as given; no file is read and no hash
    ''' is computed here.
    ''' </summary>
    Public Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As LorreZo.SmartEye.SmartEyeServer.UploadStatus Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.UpdateEntryUploadStatus
        Return MyBase.Channel.UpdateEntryUploadStatus(LoginID, SystemID, EntryID, ClientFileName, FileMD5)
    End Function
    
    ''' <summary>
    ''' Returns nothing, so success shows only as the absence of an exception.
    ''' </summary>
    Public Sub VoidEntry(ByVal LoginName As String, ByVal LoginPassword As String, ByVal EntryID As String) Implements LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer.VoidEntry
        MyBase.Channel.VoidEntry(LoginName, LoginPassword, EntryID)
    End Sub
End Class

''' <summary>
''' EnumMember without a Value serializes each member by its name, so the wire carries names such as
''' "TextValue" rather than 0 to 3. Renaming a member breaks the exchange, and a name from the
''' service that is not listed here makes deserialization fail.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server")>  _
Public Enum DataTypes
    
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
''' ConfigurationName is the string that endpoint elements in configuration must give as their
''' contract for the parameterless and named-endpoint client constructors to find them.
''' </summary>
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="SmartEyeServer.ISmartEyeServer"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Interface ISmartEyeServer
    
    ''' <summary>
    ''' Each Action and ReplyAction must equal the service's strings exactly, because the service
    ''' dispatches requests by Action; changing one detaches this operation from its handler.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/AuthenticateLogin", ReplyAction:="http://tempuri.org/ISmartEyeServer/AuthenticateLoginResponse")>  _
    Function AuthenticateLogin(ByVal LoginName As String, ByVal LoginPassword As String) As Integer
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/GetLocations", ReplyAction:="http://tempuri.org/ISmartEyeServer/GetLocationsResponse")>  _
    Function GetLocations(ByVal LoginName As String, ByVal LoginPassword As String) As System.Collections.Generic.List(Of LorreZo.SmartEye.SmartEyeServer.Location)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/GetLocationDataFields", ReplyAction:="http://tempuri.org/ISmartEyeServer/GetLocationDataFieldsResponse")>  _
    Function GetLocationDataFields(ByVal LoginName As String, ByVal LoginPassword As String, ByVal CurrentLocation As LorreZo.SmartEye.SmartEyeServer.Location) As System.Collections.Generic.List(Of LorreZo.SmartEye.SmartEyeServer.DataField)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/CreateEntry", ReplyAction:="http://tempuri.org/ISmartEyeServer/CreateEntryResponse")>  _
    Function CreateEntry(ByVal LoginName As String, ByVal LoginPassword As String, ByVal CurrentLocation As LorreZo.SmartEye.SmartEyeServer.Location, ByVal SystemID As String, ByVal ClientVersion As String, ByVal VideoDeviceUsed As String, ByVal AudioDeviceUsed As String) As LorreZo.SmartEye.SmartEyeServer.Entry
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/UpdateEntryData", ReplyAction:="http://tempuri.org/ISmartEyeServer/UpdateEntryDataResponse")>  _
    Sub UpdateEntryData(ByVal LoginName As String, ByVal LoginPassword As String, ByVal UpdatedEntry As LorreZo.SmartEye.SmartEyeServer.Entry)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/GetEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeServer/GetEntryUploadStatusResponse")>  _
    Function GetEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String) As LorreZo.SmartEye.SmartEyeServer.UploadStatus
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/UpdateEntryUploadStatus", ReplyAction:="http://tempuri.org/ISmartEyeServer/UpdateEntryUploadStatusResponse")>  _
    Function UpdateEntryUploadStatus(ByVal LoginID As Integer, ByVal SystemID As String, ByVal EntryID As String, ByVal ClientFileName As String, ByVal FileMD5 As String) As LorreZo.SmartEye.SmartEyeServer.UploadStatus
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartEyeServer/VoidEntry", ReplyAction:="http://tempuri.org/ISmartEyeServer/VoidEntryResponse")>  _
    Sub VoidEntry(ByVal LoginName As String, ByVal LoginPassword As String, ByVal EntryID As String)
End Interface

''' <summary>
''' Result of GetEntryUploadStatus and UpdateEntryUploadStatus, serialized by name like DataTypes;
''' EntryIDNotFound is 0, the value of any UploadStatus variable that was never assigned.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="UploadStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_WCF_Server")>  _
Public Enum UploadStatus
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    EntryIDNotFound = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    NoUploadReceived = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UploadComplete = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    InvalidUploadFound = 3
End Enum
