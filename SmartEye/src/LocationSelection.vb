Imports Serilog
Imports LorreZo.SmartEye.API
Imports System.ServiceModel
Imports SharedUtility

Public Class LocationSelection
    Private Sub LocationSelection_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            SetWaitCursor()
            'clear due to logout
            CurrentLocation = Nothing

            'load last saved location options from settings file
            Dim settings = LoadSettings()
            OrganizationDropdown.Items.Clear()

            'iterate through locations, adding each org name to the dropdown if not already present
            For Each currentLoc In LocationList
                If OrganizationDropdown.Items.Contains(currentLoc.OrganizationName) = False Then
                    'organization item not found, so create and add
                    Dim newOrg As New Telerik.WinControls.UI.RadListDataItem(currentLoc.OrganizationName, currentLoc.OrganizationID)
                    OrganizationDropdown.Items.Add(newOrg)
                    'set as active org if it is our most recently used org
                    If currentLoc.OrganizationID = settings.LastOrganizationID Then
                        OrganizationDropdown.SelectedItem = newOrg
                    End If
                End If
            Next
            'set our default org value if it was not set during item-add loop above
            If OrganizationDropdown.SelectedIndex < 0 Then OrganizationDropdown.SelectedIndex = 0

            'fill locations dropdown
            FillLocationDropdown(settings.LastLocationID)
        Catch ex As Exception
            SetDefaultCursor()
            If ex.Message = "Access token expired" Then
                CustomMessageBoxManager.Show("Your session has expired.  The application will close and you must restart and log in to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                End ' Application.Exit in a modal window ends only that window's loop under Mono
            Else
                CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.Message, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            End If
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub FillLocationDropdown(lastLocationID As Integer)
        Try
            Me.Text = GenerateFormTitle("Location Selection")

            SetWaitCursor()
            LocationDropdown.Items.Clear()
            If OrganizationDropdown.SelectedItem Is Nothing Then Return    'no item selected yet, so don't try to fill with items
            Dim selectedOrgID As Integer = OrganizationDropdown.SelectedItem.Value

            'now regenerate the dropdown based on the selected org
            For Each currentLoc In LocationList
                If currentLoc.OrganizationID = selectedOrgID Then
                    Dim newLocation As New Telerik.WinControls.UI.RadListDataItem(currentLoc.LocationName, currentLoc.LocationID)
                    LocationDropdown.Items.Add(newLocation)
                    If currentLoc.LocationID = lastLocationID Then LocationDropdown.SelectedItem = newLocation
                End If
            Next
            'set our default location value if it was not set during item-add loop above
            If LocationDropdown.SelectedIndex < 0 Then LocationDropdown.SelectedIndex = 0

        Catch ex As Exception
            SetDefaultCursor()
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString(), CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub OrganizationDropdown_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles OrganizationDropdown.SelectedIndexChanged
        'Refills the location dropdown when the organization is selected;
        'send invalid number to ensure that first location in list is selected by default
        FillLocationDropdown(-1)
    End Sub

    Private Sub LoginButton_Click(sender As Object, e As EventArgs) Handles LoginButton.Click
        Try
            'validate selection(s)
            If LocationDropdown.SelectedItem Is Nothing Or OrganizationDropdown.SelectedItem Is Nothing Then
                CustomMessageBoxManager.Show("You must select an organization and location to continue.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                Return
            End If

            'verify that selected location is not read-only
            For Each loc As Location In LocationList
                If loc.LocationID = LocationDropdown.SelectedItem.Value And loc.ReadOnlyAccess Then
                    CustomMessageBoxManager.Show("Your login has 'read-only' access for the selected location.  You must choose a location for which you have write access.", CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                                 CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                    Return
                End If
            Next

            SetWaitCursor()

            'user selected a location, so set global variable
            CurrentLocation = New Location With {.LocationID = LocationDropdown.SelectedItem.Value, .LocationName = LocationDropdown.SelectedItem.Text,
                .OrganizationID = OrganizationDropdown.SelectedItem.Value, .OrganizationName = OrganizationDropdown.SelectedItem.Text}

            'call the columns in the selected location into memory
            Dim SEapi = New SmartEyeAPIClient
            CurrentDataFields = SEapi.GetLocationDataFields(AccessToken, CurrentLocation)
            SEapi.Close()

            'now save the selected organization and location values so that they will be presented again as options the next time we launch the program
            Dim settings = LoadSettings()
            settings.LastLocationID = CurrentLocation.LocationID
            settings.LastOrganizationID = CurrentLocation.OrganizationID
            settings.Save()

            'all done!
            Me.Close()

        Catch ex2 As CommunicationException
            If ex2.Message = "The selected location is missing the standard field definitions." Then
                'special case to help with troubleshooting
                CustomMessageBoxManager.Show(ex2.Message & "  Please contact technical support for assistance.",
                    CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            Else
                CustomMessageBoxManager.Show("There was an error connecting to the SmartEye server. Please verify that your computer has Internet connectivity before retrying.",
                                             CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            End If
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString(),
                CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        'user wishes to cancel login attempt and select another account
        CurrentLocation = Nothing
        Me.Close()
    End Sub

    Private Sub OrganizationDropdown_KeyDown(sender As Object, e As KeyEventArgs) Handles OrganizationDropdown.KeyDown
        If e.KeyCode = Keys.Enter Then LoginButton_Click(Nothing, Nothing)
    End Sub

    Private Sub LocationDropdown_KeyDown(sender As Object, e As KeyEventArgs) Handles LocationDropdown.KeyDown
        If e.KeyCode = Keys.Enter Then LoginButton_Click(Nothing, Nothing)
    End Sub
End Class
