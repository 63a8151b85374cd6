' Describes a satellite product record: name, version, description, URL, executable, icon, license
' and its expiration and installation dates, with Fieldnames listing the stored field names, where
' License maps to "ProductLicense".
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ProductoSatelliteInfo
#Region "Declaraciones"
    Public Class Fieldnames
        Public Const Id As String = "NUM_DOC"
        Public Const Name As String = "Name"
        Public Const Version As String = "Version"
        Public Const Description As String = "Description"
        Public Const URL As String = "URL"
        Public Const ExeFile As String = "ExeFile"
        Public Const Icon As String = "Icon"
        Public Const ExpirationDate As String = "ExpirationDate"
        Public Const InstallationDate As String = "InstallationDate"
        Public Const License As String = "ProductLicense"
    End Class
#End Region

#Region "Declaraciones"


    Public Property Id As Integer

    Public Property Name As String

    Public Property Version As String

    Public Property Description As String

    Public Property URL As String

    Public Property ExeFile As String

    Public Property Icon As String

    ''' <summary>
    ''' Both dates start at Date.MinValue (1 January of year 1) instead of a nullable value, so an
    ''' unset date can be told apart by comparing against Date.MinValue.
    ''' </summary>
    Public Property ExpirationDate As Date = Date.MinValue

    Public Property License As String

    Public Property InstallationDate As Date = Date.MinValue

#End Region
End Class
End Namespace
