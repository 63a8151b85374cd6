Imports Xunit
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService
Imports GuardataStandIn

Public Class GuardataServiceTests

    <Fact>
    Public Sub SavesAContactFindsAndActivatesItAndAPurchaseComesBackUnpaid()
        Dim client As New ServiceClient()
        Dim server As New GuardataServer("127.0.0.1", "guardata", "secret")
        server.Start(client.Endpoint.Address.Uri)
        Try
            ' SaveContact returns the new contact's id, and the contact starts out not activated.
            Dim id As Integer = client.SaveContact(New ContactInfo With {.Name = "Ana Ruiz", .UserName = "aruiz", .Email = "ana@example.com", .Password = "pw"})
            Assert.Equal(id, client.GetUser("aruiz").Id)
            Assert.False(client.GetUserById(id).IsActivated)
            Assert.True(client.ActivateUser(id).IsActivated)
            Assert.True(client.GetUserById(id).IsActivated)
            Assert.True(client.ContactEmailExists("ana@example.com"))
            Assert.True(client.ContactUserNameExists("aruiz"))
            Assert.False(client.ContactUserNameExists("lruiz"))
            ' Registering a purchase for the new contact is expected to return False, the unpaid
            ' state.
            Assert.False(client.RegisterGuardataPurchase(id, 1))
            client.Close()
        Finally
            ' Stopping the server in Finally frees the endpoint even when an assertion fails.
            server.Stop()
        End Try
    End Sub

End Class
