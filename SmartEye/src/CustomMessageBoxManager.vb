''' <summary>
''' Displays a CustomMessageBox modally and returns how it was closed. Show creates the form, sets
''' its buttons, message and icon from the two enums, blocks in ShowDialog, and reads DialogResult
''' before disposing the form.
''' </summary>
Public Class CustomMessageBoxManager
    Public Enum CustomMessageBoxButtons As Integer
        OK = 1
        OKCancel = 2
        YesNo = 3
    End Enum

    Public Enum CustomMessageBoxIcons As Integer
        Question = 1
        Exclamation = 2
        Critical = 3
    End Enum

    ''' <summary>
    ''' Blocks until the dialog closes and returns its DialogResult: OK/Cancel or Yes/No depending
    ''' on buttonType.
    ''' </summary>
    Public Shared Function Show(ByVal message As String, ByVal buttonType As CustomMessageBoxButtons, ByVal iconType As CustomMessageBoxIcons) As System.Windows.Forms.DialogResult
        Dim messageForm As CustomMessageBox
        messageForm = New CustomMessageBox()

        messageForm.SetButtonType(buttonType)
        messageForm.SetMessage(message)
        messageForm.SetIconType(iconType)

        messageForm.ShowDialog()
        ' A window closed without a button click returns Cancel, even in YesNo mode.
        Show = messageForm.DialogResult
        messageForm.Dispose()
    End Function
End Class
