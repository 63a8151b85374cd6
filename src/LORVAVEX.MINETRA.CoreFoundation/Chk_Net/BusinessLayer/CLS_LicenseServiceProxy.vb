Imports System.Configuration
Imports System.ServiceModel
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace Chk_Net.BusinessLayer
    ''' <summary>
    ''' SOAP client of the licence web service, over a basic HTTP binding. The
    ''' service URL is the appSettings key "MinetraLicenseServiceUrl" of the program's configuration file.
    ''' </summary>
    Public Class CLS_LicenseServiceProxy

        Public Enum eActiveService
            Inactive
            Active
        End Enum

        ''' <summary>
        ''' The operations of the licence web service (document/literal SOAP 1.1, namespace http://tempuri.org/).
        ''' </summary>
        <ServiceContract([Namespace]:="http://tempuri.org/"), XmlSerializerFormat>
        Public Interface ILicenseService
            <OperationContract(Action:="http://tempuri.org/LicenseServiceActive")>
            Function LicenseServiceActive() As eActiveService
            <OperationContract(Action:="http://tempuri.org/GetSatelliteSerialKey")>
            Function GetSatelliteSerialKey(ProgramCode As String, SerialKey As String) As CLS_SatelliteSerialKeyInfo
            <OperationContract(Action:="http://tempuri.org/UpdateProjectVersion")>
            Sub UpdateProjectVersion(ProjectId As Integer, Version As String)
        End Interface

        Private Service As ILicenseService = New ChannelFactory(Of ILicenseService)(New BasicHttpBinding(),
            New EndpointAddress(ConfigurationManager.AppSettings("MinetraLicenseServiceUrl"))).CreateChannel()

        ''' <summary>
        ''' Inactive when the service does not answer or refuses the call.
        ''' </summary>
        Public Function LicenseServiceActive() As eActiveService
            Try
                Return Service.LicenseServiceActive()
            Catch ex As Exception
                Console.WriteLine(String.Format("LicenseServiceActive: {0}", ex.Message))
                Return eActiveService.Inactive
            End Try
        End Function

        Public Function GetSatelliteSerialKey(ProgramCode As String, SerialKey As String) As CLS_SatelliteSerialKeyInfo
            Try
                Return Service.GetSatelliteSerialKey(ProgramCode, SerialKey)
            Catch ex As Exception
                Dim Message As String = String.Format("GetSatelliteSerialKey: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        Public Sub UpdateProjectVersion(ProjectId As Integer, Version As String)
            Try
                Service.UpdateProjectVersion(ProjectId, Version)
            Catch ex As Exception
                Dim Message As String = String.Format("UpdateProjectVersion: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Sub

    End Class
End Namespace
