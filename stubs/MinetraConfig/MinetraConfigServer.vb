' Stand-in for the MinetraConfig WCF service, which can't be had here: it implements 004's MinetraConfig.IService
' with BasicHttpBinding at the address it is started on (127.0.0.1). GetEmail takes a licence, and this stand-in
' checks none: it refuses every call with a fault.
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraConfig

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
Public Class MinetraConfigServer
    Implements IService

    Private host As ServiceHost

    Public Sub Start(ByVal address As Uri)
        host = New ServiceHost(Me, address)
        host.AddServiceEndpoint(GetType(IService), New BasicHttpBinding(), "")
        host.Open()
    End Sub

    Public Sub [Stop]()
        host.Close()
    End Sub

    Public Function GetEmail(ByVal code As String, ByVal license As String) As CLS_Email_Info Implements IService.GetEmail
        Throw New FaultException("License refused")
    End Function

    Public Function GetEmailAsync(ByVal code As String, ByVal license As String) As Task(Of CLS_Email_Info) Implements IService.GetEmailAsync
        Throw New FaultException("License refused")
    End Function
End Class
