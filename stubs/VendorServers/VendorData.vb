' Stands in for the data behind the vendor's servers (SmartEye API, SmartEyeServer, sign-in, FTPS):
' the seed file's logins, organizations, locations and data fields, and the entries and uploads
' the servers receive while they run (kept in memory, received files under StateFolder).
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Linq
Imports LorreZo.SmartEye

Public Class SeedLogin
    Public ID As Integer, Name As String, Password As String, Active As Boolean
    Public Access As New Dictionary(Of Integer, Boolean)   ' LocationID -> read-only
End Class

Public Class StoredEntry
    Public Entry As API.Entry, ID As Integer, LoginID As Integer, LocationID As Integer, Created As Date, Voided As Boolean
    Public SystemID As String, ClientVersion As String, VideoDevice As String, AudioDevice As String
    Public ReceivedFile As String, ReceivedComplete As Boolean, ConfirmedMD5 As String
End Class

Public Module VendorData
    Public ReadOnly StateFolder As String = If(Environment.GetEnvironmentVariable("VENDOR_STATE"), "/tmp/vendor-servers") & "/"
    Public TokenLifetime As TimeSpan
    Public ReadOnly Logins As New List(Of SeedLogin)
    Private ReadOnly Locations As New Dictionary(Of Integer, API.Location)
    Private ReadOnly LocationFields As New Dictionary(Of Integer, List(Of API.DataField))
    Private ReadOnly Entries As New Dictionary(Of String, StoredEntry)
    Private ReadOnly StandardFields As String() = {"DealNumber", "FirstName", "LastName", "Notes", "StockNumber", "VehicleMake", "VehicleModel", "VehicleYear"}

    Public Sub Load(seedFile As String)
        Dim seed = XElement.Load(seedFile)
        TokenLifetime = TimeSpan.FromSeconds(CInt(If(Environment.GetEnvironmentVariable("VENDOR_TOKEN_LIFETIME"), seed.@tokenLifetimeSeconds)))
        For Each org In seed.<organization>
            For Each site In org.<location>
                Locations(CInt(site.@id)) = New API.Location With {.LocationID = CInt(site.@id), .LocationName = site.@name, .OrganizationID = CInt(org.@id), .OrganizationName = org.@name}
                LocationFields(CInt(site.@id)) = (From setName In site.@fields.Split(" "c), f In seed.<fields>.Where(Function(s) s.@name = setName).<field>
                                                 Select New API.DataField With {.ID = f.@id, .Label = f.@label, .DataType = CType([Enum].Parse(GetType(API.DataTypes), f.@type), API.DataTypes),
                                                     .IsRequired = CBool(f.@required), .IsCustom = Not StandardFields.Contains(f.@id)}).ToList()
            Next
        Next
        For Each l In seed.<login>
            Dim login As New SeedLogin With {.ID = CInt(l.@id), .Name = l.@name, .Password = l.@password, .Active = CBool(l.@active)}
            For Each a In l.<access>
                login.Access(CInt(a.@location)) = CBool(a.@readOnly)
            Next
            Logins.Add(login)
        Next
        Directory.CreateDirectory(StateFolder & "received")
    End Sub

    ''' <summary>The active login of that name (and password, when one is given), or Nothing.</summary>
    Public Function FindLogin(name As String, Optional password As String = Nothing) As SeedLogin
        Return Logins.FirstOrDefault(Function(l) l.Name = name AndAlso l.Active AndAlso (password Is Nothing OrElse l.Password = password))
    End Function

    Public Function GetLocations(login As SeedLogin) As List(Of API.Location)
        Return (From a In login.Access Let loc = Locations(a.Key)
                Select New API.Location With {.LocationID = loc.LocationID, .LocationName = loc.LocationName, .OrganizationID = loc.OrganizationID,
                    .OrganizationName = loc.OrganizationName, .ReadOnlyAccess = a.Value}).ToList()
    End Function

    Private Sub CheckAccess(login As SeedLogin, locationID As Integer, write As Boolean)
        If Not login.Access.ContainsKey(locationID) Then Throw New FaultException("The login has no access to location " & locationID)
        If write AndAlso login.Access(locationID) Then Throw New FaultException("The login has read-only access to location " & locationID)
    End Sub

    Public Function GetDataFields(login As SeedLogin, location As API.Location) As List(Of API.DataField)
        CheckAccess(login, location.LocationID, False)
        If Not LocationFields(location.LocationID).Any(Function(f) Not f.IsCustom) Then Throw New FaultException("The selected location is missing the standard field definitions.")
        Return LocationFields(location.LocationID)
    End Function

    Public Function CreateEntry(login As SeedLogin, location As API.Location, systemID As String, clientVersion As String, videoDevice As String, audioDevice As String) As API.Entry
        CheckAccess(login, location.LocationID, True)
        SyncLock Entries
            Dim stored As New StoredEntry With {.ID = Entries.Count + 1, .LoginID = login.ID, .LocationID = location.LocationID, .Created = Date.Now,
                .SystemID = systemID, .ClientVersion = clientVersion, .VideoDevice = videoDevice, .AudioDevice = audioDevice}
            ' The file name is a base name: the client appends the extension of its output format.
            stored.Entry = New API.Entry With {.EntryID = Guid.NewGuid().ToString("N"), .VidCapFileName = String.Format("SE{0}-{1:yyyyMMdd-HHmmss}-{2}", location.LocationID, stored.Created, stored.ID)}
            Entries(stored.Entry.EntryID) = stored
            Return stored.Entry
        End SyncLock
    End Function

    Private Function LoginEntry(login As SeedLogin, entryID As String) As StoredEntry
        Dim stored = FindEntry(entryID)
        If stored Is Nothing OrElse stored.LoginID <> login.ID Then Throw New FaultException("Entry not found: " & entryID)
        Return stored
    End Function

    Public Sub UpdateEntryData(login As SeedLogin, entry As API.Entry)
        LoginEntry(login, entry.EntryID).Entry = entry
    End Sub

    Public Sub VoidEntry(login As SeedLogin, entryID As String)
        LoginEntry(login, entryID).Voided = True
    End Sub

    Private Function FindEntry(entryID As String) As StoredEntry
        Dim stored As StoredEntry = Nothing
        SyncLock Entries
            Entries.TryGetValue(If(entryID, ""), stored)
        End SyncLock
        Return If(stored IsNot Nothing AndAlso Not stored.Voided, stored, Nothing)
    End Function

    ''' <summary>The entry whose upload the FTPS server accepts for user SystemID, password EntryID.</summary>
    Public Function EntryForUpload(systemID As String, entryID As String) As StoredEntry
        Dim stored = FindEntry(entryID)
        Return If(stored IsNot Nothing AndAlso stored.SystemID = systemID, stored, Nothing)
    End Function

    ''' <summary>
    ''' What the FTPS server received for the entry. Given the client's MD5, a complete file of the
    ''' client's name with that MD5 is confirmed (UploadComplete); anything else received is invalid.
    ''' </summary>
    Public Function UploadStatus(loginID As Integer, systemID As String, entryID As String, Optional clientFileName As String = Nothing, Optional fileMD5 As String = Nothing) As API.UploadStatus
        Dim stored = EntryForUpload(systemID, entryID)
        If stored Is Nothing OrElse stored.LoginID <> loginID Then Return API.UploadStatus.EntryIDNotFound
        SyncLock stored
            If stored.ReceivedFile Is Nothing Then Return API.UploadStatus.NoUploadReceived
            If fileMD5 IsNot Nothing Then
                Dim matches = stored.ReceivedComplete AndAlso Path.GetFileName(stored.ReceivedFile) = clientFileName AndAlso String.Equals(MD5Of(stored.ReceivedFile), fileMD5, StringComparison.OrdinalIgnoreCase)
                stored.ConfirmedMD5 = If(matches, fileMD5, Nothing)
            End If
            Return If(stored.ConfirmedMD5 Is Nothing, API.UploadStatus.InvalidUploadFound, API.UploadStatus.UploadComplete)
        End SyncLock
    End Function

    Public Function MD5Of(file As String) As String
        Using stream = IO.File.OpenRead(file), md5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(stream)).Replace("-", "")
        End Using
    End Function

    Public Function EntriesForArchival(login As SeedLogin, locationID As Integer, startDate As Date, endDate As Date) As DataTable
        CheckAccess(login, locationID, False)
        Dim table As New DataTable("Entries")
        table.Columns.Add("Created", GetType(Date))
        For Each column In {"EntryID", "SystemID", "ClientVersion", "VideoDevice", "AudioDevice", "DealNumber", "FirstName", "LastName", "StockNumber", "VehicleMake",
                            "VehicleModel", "VehicleYear", "Notes", "CustomFields", "VidCapFileName", "VidCapFileSize", "VideoLengthInSeconds", "UploadStatus"}
            table.Columns.Add(column)
        Next
        SyncLock Entries
            For Each s In Entries.Values.Where(Function(x) Not x.Voided AndAlso x.LocationID = locationID AndAlso x.Created >= startDate AndAlso x.Created <= endDate)
                Dim e = s.Entry, custom = If(e.CustomFields, New List(Of API.CustomField))
                table.Rows.Add(s.Created, e.EntryID, s.SystemID, s.ClientVersion, s.VideoDevice, s.AudioDevice, e.DealNumber, e.FirstName, e.LastName, e.StockNumber, e.VehicleMake,
                               e.VehicleModel, e.VehicleYear, e.Notes, String.Join("; ", custom.Select(Function(c) c.ID & "=" & If(c.DataType = API.DataTypes.BooleanValue, c.BooleanValue.ToString(), If(c.DataType = API.DataTypes.IntegerValue, c.IntegerValue.ToString(), c.TextValue)))),
                               e.VidCapFileName, e.VidCapFileSize, e.VideoLengthInSeconds, UploadStatus(s.LoginID, s.SystemID, e.EntryID))
            Next
        End SyncLock
        Return table
    End Function

    ''' <summary>The same data contract in the other reference (API and SmartEyeServer share names, not namespaces).</summary>
    Public Function Recast(Of T)(value As Object) As T
        If value Is Nothing Then Return Nothing
        Dim text As New StringWriter
        Using writer = XmlWriter.Create(text)
            Call New DataContractSerializer(value.GetType()).WriteObject(writer, value)
        End Using
        Dim target = If(GetType(T).FullName.Contains("SmartEye.SmartEyeServer."), "SmartEye_WCF_Server", "SmartEye_API")
        Using reader = XmlReader.Create(New StringReader(Regex.Replace(text.ToString(), "SmartEye_(API|WCF_Server)", target)))
            Return CType(New DataContractSerializer(GetType(T)).ReadObject(reader), T)
        End Using
    End Function
End Module
