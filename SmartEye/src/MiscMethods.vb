Module MiscMethods

    '******************************** Slow operation wait cursor handlers ************************
    Private lastCursorState As Cursor = Cursors.Default

    Public Sub SetWaitCursor()
        lastCursorState = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub SetDefaultCursor()
        lastCursorState = Cursor.Current
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub RestoreLastCursor()
        Cursor.Current = lastCursorState
    End Sub

    '**************************** We declare our version string globally here *******************
    Public appVersionString As String

    Public Function GenerateFormTitle(ByVal FormName As String)
        Dim titleString As String = "SmartEye " & appVersionString
        If FormName <> "" Then titleString &= " :: " & FormName
        Return titleString
    End Function

    '**************************** URLs and mailto links open in the desktop's handler ***********
    ' Mono 6.8 cannot shell-execute a URL, so there the desktop's opener is called directly.
    Public Sub OpenWithShell(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & target & """")
        Else
            Process.Start(target)
        End If
    End Sub

End Module
