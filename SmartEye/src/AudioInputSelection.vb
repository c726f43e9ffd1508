Imports Telerik.WinControls.UI

Public Class AudioInputSelection

    'Public lines as array
    Public audioInputLines() As String

    'Public selected line
    Public selectedInputLine As String

    'Load and display the list of audio input lines
    Private Sub AudioInputSelection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' audioInputLines must be assigned before the form is shown. If it is Nothing, the For
        ' Each throws and the Catch below reports it.
        Try

            Me.Text = MiscMethods.GenerateFormTitle("Audio Input Selection")

            'Set cursor
            MiscMethods.SetWaitCursor()

            'Set selection to blank
            selectedInputLine = ""

            'Clear dropdown
            AudioInputDropdown.Items.Clear()

            'Add elements to dropdown
            ' Items keep array order, so SelectedIndex 0 preselects the first line in the array.
            For Each line As String In audioInputLines
                AudioInputDropdown.Items.Add(New RadListDataItem(line))
            Next

            'Show first item
            AudioInputDropdown.SelectedIndex = 0

        Catch ex As Exception
            'Restore cursor
            MiscMethods.SetDefaultCursor()

            ' The full exception text, stack trace included, is shown to the user.
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            'Restore cursor
            MiscMethods.RestoreLastCursor()
        End Try

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Try
            'Make sure one is selected
            If AudioInputDropdown.SelectedItem Is Nothing Then
                CustomMessageBoxManager.Show("You must select an audio input line to continue.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                Exit Sub
            End If

            ' Only the item text is kept. Callers read selectedInputLine after the form closes,
            ' and it keeps the empty value set on Shown unless this line runs.
            selectedInputLine = AudioInputDropdown.SelectedItem.Text

            'Close form
            Me.Close()
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    'Accept the selected item on Enter
    Private Sub AudioInputDropdown_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AudioInputDropdown.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The handler never reads sender or e, so passing Nothing is allowed.
            Call OKButton_Click(Nothing, Nothing)
        End If
    End Sub
End Class
