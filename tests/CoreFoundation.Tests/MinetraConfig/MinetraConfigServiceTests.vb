Imports System.ServiceModel
Imports System.Threading
Imports Xunit
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraConfig
Imports MinetraConfigStandIn

Public Class MinetraConfigServiceTests

    <Fact>
    Public Sub GetEmailIsRefusedWithoutAValidLicense()
        ' On Mono, opening and closing the in-process stand-in's ServiceHost leaves a completed TransactionScope on that
        ' thread, which would break the database tests that follow on this thread; so the host and the calls run on a
        ' thread of their own.
        Dim failure As Exception = Nothing
        Dim caller As New Thread(Sub()
                                     Dim client As New ServiceClient()
                                     Dim server As New MinetraConfigServer()
                                     server.Start(client.Endpoint.Address.Uri)
                                     Try
                                         Dim refused = Assert.Throws(Of FaultException)(Function() client.GetEmail("MINETRA", "LIC-0001"))
                                         Assert.Equal("LicenseRefused", refused.Code.Name)
                                         refused = Assert.Throws(Of FaultException)(Sub() client.GetEmailAsync("MINETRA", "LIC-0001").GetAwaiter().GetResult())
                                         Assert.Equal("LicenseRefused", refused.Code.Name)
                                         client.Abort()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         server.Stop()
                                     End Try
                                 End Sub)
        caller.Start()
        caller.Join()
        If failure IsNot Nothing Then Throw failure
    End Sub

End Class
