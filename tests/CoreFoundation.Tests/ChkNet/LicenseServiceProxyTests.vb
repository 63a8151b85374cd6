Imports System.Configuration
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports Xunit

Public Class LicenseServiceProxyTests
    ''' <summary>Starts the licence server stand-in at the port of the configured service URL.</summary>
    Private Shared Function StartLicenseServer() As LicenseServerStandIn.LicenseServer
        Dim server As New LicenseServerStandIn.LicenseServer(New Uri(ConfigurationManager.AppSettings("MinetraLicenseServiceUrl")).Port)
        server.Start()
        Return server
    End Function

    <Fact>
    Public Sub GetSatelliteSerialKey_ReachesTheLicenceServiceWhichRefuses()
        Dim server As LicenseServerStandIn.LicenseServer = StartLicenseServer()
        Try
            Dim ex As Exception = Assert.Throws(Of Exception)(Function() New CLS_SatelliteBAL().GetSatelliteSerialKey("SAT1", "KEY-1"))
            Assert.Equal("GetSatelliteSerialKey: Licence service refused the request.", ex.Message)
            ' The availability check comes first, then the operation itself.
            Assert.Equal({"http://tempuri.org/LicenseServiceActive", "http://tempuri.org/GetSatelliteSerialKey"}, server.Calls)
            ' A service that refuses is reported as Inactive.
            Assert.Equal(CLS_LicenseServiceProxy.eActiveService.Inactive, New CLS_LicenseServiceProxy().LicenseServiceActive())
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ProductSave_SendsTheVersionToTheLicenceServiceAndKeepsTheRecordWhenRefused()
        Dim server As LicenseServerStandIn.LicenseServer = StartLicenseServer()
        Try
            StandInDatabase.NewDatabase()
            ' A numeric project code lets Save send the version through UpdateProjectVersion.
            [GLOBAL].CONFIG.ProjectCode = "7"
            Dim product As New CLS_ProductInfo
            product.Save(New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_ProductInfo With {.EstuderVersion = "5.2.2.5"})
            Assert.Equal({"http://tempuri.org/LicenseServiceActive", "http://tempuri.org/UpdateProjectVersion"}, server.Calls)

            ' A project code that is not a number: the record is saved, the version is not sent.
            server.Calls.Clear()
            [GLOBAL].CONFIG.ProjectCode = "A12"
            ' The record read back saves again and returns 1.
            Assert.Equal(1, product.Save(product.GetEntityObject()))
            Assert.Equal({"http://tempuri.org/LicenseServiceActive"}, server.Calls)
        Finally
            server.Stop()
        End Try
    End Sub
End Class
