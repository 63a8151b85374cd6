' Plain data holder for three settable string values: satellite, version and URL.
Namespace Classes
Public Class CLS_SatelliteInfo

#Region "Public Properties"
    Public Property Satellite As String
    Public Property Version As String
    Public Property URL As String

#End Region

End Class
End Namespace
