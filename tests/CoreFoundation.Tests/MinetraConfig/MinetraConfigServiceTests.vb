Imports System.ServiceModel
Imports Xunit
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraConfig
Imports MinetraConfigStandIn

Public Class MinetraConfigServiceTests

    <Fact>
    Public Async Function GetEmailIsRefusedWithoutAValidLicense() As Task
        Dim client As New ServiceClient()
        Dim server As New MinetraConfigServer()
        server.Start(client.Endpoint.Address.Uri)
        Try
            Dim refused = Assert.Throws(Of FaultException)(Function() client.GetEmail("MINETRA", "LIC-0001"))
            Assert.Equal("LicenseRefused", refused.Code.Name)
            refused = Await Assert.ThrowsAsync(Of FaultException)(Function() client.GetEmailAsync("MINETRA", "LIC-0001"))
            Assert.Equal("LicenseRefused", refused.Code.Name)
            client.Abort()
        Finally
            server.Stop()
        End Try
    End Function

End Class
