Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace Chk_Net.BusinessLayer
    ''' <summary>
    ''' SOAP client of the licence web service (its types are in MinetraLicenseService). The service URL is the
    ''' appSettings key "MinetraLicenseServiceUrl" of the program's configuration file.
    ''' </summary>
    <WebServiceBinding(Name:="LicenseServiceSoap", [Namespace]:="http://tempuri.org/")>
    Public Class CLS_LicenseServiceProxy
        Inherits SoapHttpClientProtocol

        Public Enum eActiveService
            Inactive
            Active
        End Enum

        Public Sub New()
            Me.Url = ConfigurationManager.AppSettings("MinetraLicenseServiceUrl")
        End Sub

        ''' <summary>
        ''' Inactive when the service does not answer or refuses the call.
        ''' </summary>
        <SoapDocumentMethod("http://tempuri.org/LicenseServiceActive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function LicenseServiceActive() As eActiveService
            Try
                Return CType(Me.Invoke("LicenseServiceActive", New Object() {})(0), eActiveService)
            Catch ex As Exception
                Console.WriteLine(String.Format("LicenseServiceActive: {0}", ex.Message))
                Return eActiveService.Inactive
            End Try
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function GetSatelliteSerialKey(ProgramCode As String, SerialKey As String) As CLS_SatelliteSerialKeyInfo
            Try
                Return CType(Me.Invoke("GetSatelliteSerialKey", New Object() {ProgramCode, SerialKey})(0), CLS_SatelliteSerialKeyInfo)
            Catch ex As Exception
                Dim Message As String = String.Format("GetSatelliteSerialKey: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        <SoapDocumentMethod("http://tempuri.org/UpdateProjectVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Sub UpdateProjectVersion(ProjectId As Integer, Version As String)
            Try
                Me.Invoke("UpdateProjectVersion", New Object() {ProjectId, Version})
            Catch ex As Exception
                Dim Message As String = String.Format("UpdateProjectVersion: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Sub

    End Class
End Namespace
