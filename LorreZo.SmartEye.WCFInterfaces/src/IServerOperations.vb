' Session-based contract the client calls to subscribe to and unsubscribe from server callbacks,
' keep the session alive, and report settings changes; every call is one-way.
Imports System.ServiceModel
<ServiceContract(SessionMode:=SessionMode.Required, CallbackContract:=GetType(IClientOperations))>
Public Interface IServerOperations


    <OperationContract(IsOneWay:=True, IsInitiating:=True)>
    Sub SubscribeForEvents()

    ''' <summary>
    ''' IsTerminating ends the session after this call, so the client needs a new channel before
    ''' calling again.
    ''' </summary>
    <OperationContract(IsOneWay:=True, IsTerminating:=True)>
    Sub UnsubscribeFromEvents()

    <OperationContract(IsOneWay:=True)>
    Sub KeepAlive()

    <OperationContract(IsOneWay:=True)>
    Sub SettingsChanged()


End Interface
