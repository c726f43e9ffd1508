''' <summary>
''' Flashes a form's title while it records. The Windows FlashWindowEx call has no Mono
''' counterpart, so a timer toggles a marker in the title instead.
''' </summary>
Public Class FlashWindow
    Private Shared ReadOnly flashing As New Dictionary(Of Form, Timer)

    Public Shared Sub Start(form As Form)
        If flashing.ContainsKey(form) Then Return
        Dim title As String = form.Text
        Dim flashTimer As New Timer With {.Interval = 500, .Tag = title}
        AddHandler flashTimer.Tick, Sub() form.Text = If(form.Text = title, "[REC] " & title, title)
        flashing(form) = flashTimer
        flashTimer.Start()
    End Sub

    Public Shared Sub [Stop](form As Form)
        Dim flashTimer As Timer = Nothing
        If Not flashing.TryGetValue(form, flashTimer) Then Return
        flashing.Remove(form)
        flashTimer.Dispose()
        form.Text = CStr(flashTimer.Tag)
    End Sub
End Class
