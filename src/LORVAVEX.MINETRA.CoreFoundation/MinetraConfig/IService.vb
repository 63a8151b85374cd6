Imports System.ServiceModel
Namespace MinetraConfig
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="MinetraConfig.IService")>
Public Interface IService

    ''' <summary>
    ''' The Action and ReplyAction URIs are how requests and replies are matched to this operation,
    ''' so they must stay equal to the ones the service itself declares.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetEmail", ReplyAction:="http://tempuri.org/IService/GetEmailResponse")>
    Function GetEmail(ByVal code As String, ByVal license As String) As MinetraConfig.CLS_Email_Info

    ''' <summary>
    ''' Shares GetEmail's Action and ReplyAction, so both methods call the same service operation;
    ''' this one returns a Task that completes with the reply instead of blocking.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetEmail", ReplyAction:="http://tempuri.org/IService/GetEmailResponse")>
    Function GetEmailAsync(ByVal code As String, ByVal license As String) As System.Threading.Tasks.Task(Of MinetraConfig.CLS_Email_Info)
End Interface
End Namespace
