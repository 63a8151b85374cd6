' Holds one locally stored license record as plain auto-properties and has no logic of its own.
' The nested FieldName class gives the column name for each value. Code elsewhere copies values
' between a data source and these properties using the FieldName constant of the same name.
Namespace CHK_NET.EntityObjects
Public Class CLS_LocalLicenseInfo

#Region " Base de Datos"
    ''' <summary>
    ''' Every column name is an opaque code, so the matching constant name is the only link from a
    ''' column to its property.
    ''' </summary>
    Public Class FieldName
        Public Const LicenseId As String = "FIELD01"
        Public Const ClientId As String = "FIELD02"
        Public Const ClientType As String = "FIELD03"
        Public Const ProjectId As String = "FIELD04"
        Public Const ProjectName As String = "FIELD05"
        Public Const ExpirationDate As String = "FIELD06"
        Public Const MaxProjects As String = "FIELD07"
        Public Const MaxUsers As String = "FIELD08"
        Public Const LicenseStatus As String = "FIELD09"
        Public Const LastVerification As String = "FIELD10"
        Public Const LicenseType As String = "FIELD11"
        Public Const LicenseCode As String = "FIELD12"
        Public Const IsLibrary As String = "FIELD13"
        Public Const ProductVersion As String = "FIELD14"
        Public Const Enabled As String = "FIELD16"
    End Class
#End Region

#Region " Properties "
    ''' <summary>
    ''' No property has an initializer. Until a loader assigns them, strings are Nothing, dates are
    ''' Date.MinValue, numbers are zero and Booleans are False.
    ''' </summary>
    Public Property LicenseId As Integer
    Public Property ClientId As Integer
    Public Property ClientType As CLS_ClientInfo.eClientType
    Public Property ProjectId As Integer
    Public Property ProjectName As String
    Public Property ExpirationDate As Date
    Public Property MaxProjects As Integer
    Public Property MaxUsers As Integer
    Public Property LicenseStatus As CLS_LicenseInfo.eStatus
    Public Property LastVerification As Date
    Public Property LicenseType As CLS_LicenseInfo.eType
    Public Property LicenseCode As String
    Public Property IsLibrary As Boolean
    Public Property ProductVersion As String
    Public Property Enabled As Boolean
#End Region

End Class
End Namespace
