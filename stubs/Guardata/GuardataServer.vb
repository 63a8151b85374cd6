' Stand-in for the Guardata WCF service, which can't be had here: it implements 001's GuardataService.IService
' with BasicHttpBinding at the address it is started on (127.0.0.1). It keeps the contacts it is given in memory,
' answers HelloWorld and DoWork, gives the connection info of its own settings (given to New) and answers every
' purchase unpaid (False).
Imports System.ServiceModel
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
Public Class GuardataServer
    Implements IService

    Private ReadOnly contacts As New List(Of ContactInfo)
    Private ReadOnly settings As ConnectionInfo
    Private host As ServiceHost

    Public Sub New(ByVal server As String, ByVal login As String, ByVal password As String)
        settings = New ConnectionInfo With {.Server = server, .Login = login, .Password = password}
    End Sub

    Public Sub Start(ByVal address As Uri)
        host = New ServiceHost(Me, address)
        host.AddServiceEndpoint(GetType(IService), New BasicHttpBinding(), "")
        host.Open()
    End Sub

    Public Sub [Stop]()
        host.Close()
    End Sub

    Public Sub DoWork() Implements IService.DoWork
    End Sub

    Public Function HelloWorld() As String Implements IService.HelloWorld
        Return "Hello World"
    End Function

    Public Function GetUser(ByVal User As String) As ContactInfo Implements IService.GetUser
        Return contacts.Find(Function(c) String.Equals(c.UserName, User, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetUserById(ByVal UserId As Integer) As ContactInfo Implements IService.GetUserById
        Return contacts.Find(Function(c) c.Id = UserId)
    End Function

    Public Function ActivateUser(ByVal UserId As Integer) As ContactInfo Implements IService.ActivateUser
        Dim contact As ContactInfo = GetUserById(UserId)
        If contact IsNot Nothing Then contact.IsActivated = True
        Return contact
    End Function

    ' Valid when user name and e-mail are given and no other contact holds either.
    Public Function ContactConfigurationIsValid(ByVal ContactInfo As ContactInfo) As Boolean Implements IService.ContactConfigurationIsValid
        If String.IsNullOrEmpty(ContactInfo.UserName) OrElse String.IsNullOrEmpty(ContactInfo.Email) Then Return False
        Return Not contacts.Exists(Function(c) c.Id <> ContactInfo.Id AndAlso
            (String.Equals(c.UserName, ContactInfo.UserName, StringComparison.OrdinalIgnoreCase) OrElse
             String.Equals(c.Email, ContactInfo.Email, StringComparison.OrdinalIgnoreCase)))
    End Function

    Public Function ContactEmailExists(ByVal Email As String) As Boolean Implements IService.ContactEmailExists
        Return contacts.Exists(Function(c) String.Equals(c.Email, Email, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function ContactUserNameExists(ByVal UserName As String) As Boolean Implements IService.ContactUserNameExists
        Return GetUser(UserName) IsNot Nothing
    End Function

    ' A contact without an id is added under the next id; one with a known id replaces the stored one.
    Public Function SaveContact(ByVal ContactInfo As ContactInfo) As Integer Implements IService.SaveContact
        If ContactInfo.Id = 0 Then ContactInfo.Id = If(contacts.Count = 0, 1, contacts.Max(Function(c) c.Id) + 1)
        contacts.RemoveAll(Function(c) c.Id = ContactInfo.Id)
        contacts.Add(ContactInfo)
        Return ContactInfo.Id
    End Function

    Public Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean Implements IService.RegisterGuardataPurchase
        Return False
    End Function

    Public Function GetGuardataConnectionInfo() As ConnectionInfo Implements IService.GetGuardataConnectionInfo
        Return settings
    End Function
End Class
