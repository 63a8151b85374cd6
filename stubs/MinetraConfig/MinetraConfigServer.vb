' Stand-in for the MinetraConfig WCF service (004's MinetraConfig.IService), which can't be had here. It listens with
' BasicHttpBinding at the address it is started on (127.0.0.1). GetEmail takes a licence, and this stand-in checks
' none: it answers every request with a fault that refuses it. It answers at the message level (Action "*") because
' Mono's WCF client sends GetEmailAsync as an operation of its own rather than as GetEmail.
Imports System.ServiceModel
Imports System.ServiceModel.Channels

<ServiceContract(Name:="IService")>
Public Interface IRefusingService
    <OperationContract(Action:="*", ReplyAction:="*")>
    Function Refuse(ByVal request As Message) As Message
End Interface

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
Public Class MinetraConfigServer
    Implements IRefusingService

    Private host As ServiceHost

    Public Sub Start(ByVal address As Uri)
        host = New ServiceHost(Me, address)
        host.AddServiceEndpoint(GetType(IRefusingService), New BasicHttpBinding(), "")
        host.Open()
    End Sub

    Public Sub [Stop]()
        host.Close()
    End Sub

    Public Function Refuse(ByVal request As Message) As Message Implements IRefusingService.Refuse
        Dim fault As MessageFault = MessageFault.CreateFault(New FaultCode("LicenseRefused"), "License refused")
        Return Message.CreateMessage(request.Version, fault, request.Headers.Action)
    End Function
End Class
