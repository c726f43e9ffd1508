' Shared fields holding the signed-in session: login ID, access token, locations, and the current
' location, entry and data fields.
Imports LorreZo.SmartEye.API

Public Class SessionData
    Public Shared LoginID As Integer
    Public Shared AccessToken As String
    Public Shared LocationList As List(Of Location)
    Public Shared CurrentLocation As Location
    Public Shared CurrentEntry As Entry
    Public Shared CurrentDataFields As List(Of DataField)
End Class
