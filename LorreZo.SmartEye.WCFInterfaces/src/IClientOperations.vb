' Callback contract through which the server pushes one-way status messages and video file count
' changes to the connected client.
Imports System.ServiceModel

Public Interface IClientOperations
    <OperationContract(IsOneWay:=True)>
    Sub StatusUpdate(ByVal Message As String, ByVal MessageDateTime As Date)


    <OperationContract(IsOneWay:=True)>
    Sub VideoListChanged(ByVal VideoFileCount As Integer)

End Interface
