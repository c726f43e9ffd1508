' Callback object that the service calls over the duplex channel. Each callback method simply
' re-raises its arguments as an instance event, which ServiceStatus handles after a subscription
' succeeds.
Imports SharedUtility
Imports SmartEyeWCFInterfaces = LorreZo.SmartEye
Imports System.ServiceModel

Public Class WCFClientOperations
    Implements IClientOperations

    Public Event StatusUpdated(Message As String, MessageDateTime As Date)
    Public Event UnarchivedTransactionCountChanged(VideoFileCount As Integer)

    Public Sub StatusUpdate(ByVal Message As String, ByVal MessageDateTime As Date) Implements SmartEyeWCFInterfaces.IClientOperations.StatusUpdate
        RaiseEvent StatusUpdated(Message, MessageDateTime)
    End Sub

    ''' <summary>
    ''' The server's VideoListChanged callback surfaces as UnarchivedTransactionCountChanged,
    ''' carrying the same count.
    ''' </summary>
    Public Sub VideoListChanged(ByVal VideoFileCount As Integer) Implements SmartEyeWCFInterfaces.IClientOperations.VideoListChanged
        RaiseEvent UnarchivedTransactionCountChanged(VideoFileCount)
    End Sub
End Class
