Imports LorreZo.SmartEye.SmartEyeServer

''' <summary>
''' Calls each operation of the older SmartEyeServer through SmartEyeServerClient and prints what
''' it answers. Arguments: login name and password (default: several several-pass).
''' </summary>
Module Program
    Sub Main(args As String())
        Dim name = If(args.Length > 0, args(0), "several"), password = If(args.Length > 1, args(1), "several-pass")
        Dim client As New SmartEyeServerClient
        Dim loginID = client.AuthenticateLogin(name, password)
        Console.WriteLine("AuthenticateLogin(" & name & ") = " & loginID)
        ' A result of -1 ends the run here, so the calls below are made only after a successful
        ' login.
        If loginID = -1 Then Return

        Dim locations = client.GetLocations(name, password)
        For Each location In locations
            Console.WriteLine("GetLocations: " & location.LocationID & " " & location.LocationName & " (" & location.OrganizationName & ")" & If(location.ReadOnlyAccess, " read-only", ""))
        Next
        ' The first location without read-only access is used for all later calls; if every
        ' location is read-only, or there are none, the run ends after the listing.
        Dim writable = locations.FirstOrDefault(Function(l) Not l.ReadOnlyAccess)
        If writable Is Nothing Then Return

        For Each field In client.GetLocationDataFields(name, password, writable)
            Console.WriteLine("GetLocationDataFields: " & field.ID & " """ & field.Label & """ " & field.DataType.ToString() & If(field.IsRequired, " required", "") & If(field.IsCustom, " custom", ""))
        Next

        Dim entry = client.CreateEntry(name, password, writable, Environment.MachineName, "example 1.0", "Camera 1", "Microphone 1")
        Console.WriteLine("CreateEntry: EntryID " & entry.EntryID & ", VidCapFileName " & entry.VidCapFileName)

        entry.DealNumber = "D-1001"
        entry.FirstName = "JANE"
        entry.LastName = "DOE"
        ' The file name from CreateEntry gets ".mp4" appended, so UpdateEntryData and
        ' UpdateEntryUploadStatus both carry the name with the extension.
        entry.VidCapFileName &= ".mp4"
        client.UpdateEntryData(name, password, entry)
        Console.WriteLine("UpdateEntryData: done")

        ' The status calls take the login ID and the machine name instead of name and password;
        ' the machine name matches the one given to CreateEntry.
        Console.WriteLine("GetEntryUploadStatus: " & client.GetEntryUploadStatus(loginID, Environment.MachineName, entry.EntryID).ToString())
        Console.WriteLine("UpdateEntryUploadStatus: " & client.UpdateEntryUploadStatus(loginID, Environment.MachineName, entry.EntryID, entry.VidCapFileName, "D41D8CD98F00B204E9800998ECF8427E").ToString())

        client.VoidEntry(name, password, entry.EntryID)
        ' The status is read again after VoidEntry so the output shows what voiding changed.
        Console.WriteLine("VoidEntry: done; GetEntryUploadStatus now " & client.GetEntryUploadStatus(loginID, Environment.MachineName, entry.EntryID).ToString())
        client.Close()
    End Sub
End Module
