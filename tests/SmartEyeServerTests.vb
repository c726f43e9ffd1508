Imports LorreZo.SmartEye.SmartEyeServer
Imports Xunit

''' <summary>
''' The older SmartEyeServer's client against the vendor stand-in that test.sh starts.
''' </summary>
Public Class SmartEyeServerTests
    ''' <summary>
    ''' Each step needs the one before it: the login ID, the location, then the created entry.
    ''' </summary>
    <Fact>
    Public Sub ClientCreatesUpdatesAndVoidsAnEntry()
        Dim client As New SmartEyeServerClient
        ' The upload-status calls below take this login ID instead of the user name and password.
        Dim loginID = client.AuthenticateLogin("single", "single-pass")
        ' Assert.Single fails unless the account has exactly one location.
        Dim location = Assert.Single(client.GetLocations("single", "single-pass"))
        Assert.Contains(client.GetLocationDataFields("single", "single-pass", location), Function(f) f.ID = "VehicleYear" AndAlso f.IsRequired)

        Dim entry = client.CreateEntry("single", "single-pass", location, "TEST-SYSTEM", "tests", "Camera 1", "Microphone 1")
        entry.DealNumber = "D-1"
        client.UpdateEntryData("single", "single-pass", entry)
        ' The entry's data was updated, but no upload has been recorded yet.
        Assert.Equal(UploadStatus.NoUploadReceived, client.GetEntryUploadStatus(loginID, "TEST-SYSTEM", entry.EntryID))

        client.VoidEntry("single", "single-pass", entry.EntryID)
        ' Once voided, the entry ID is no longer found.
        Assert.Equal(UploadStatus.EntryIDNotFound, client.UpdateEntryUploadStatus(loginID, "TEST-SYSTEM", entry.EntryID, entry.VidCapFileName, "00"))
        ' An inactive account's login returns -1, not a login ID.
        Assert.Equal(-1, client.AuthenticateLogin("inactive", "inactive-pass"))
    End Sub
End Class
