' Holds one license record as plain properties: keys and codes, the owning ClientId, creation,
' expiration and verification dates, limits on projects and users, and status and type enums.
' Strings start empty and every other property takes its type default.
Namespace CHK_NET.EntityObjects
    Public Class CLS_LicenseInfo
        Public Property Id As Integer
        Public Property SerialKey As String = String.Empty
        Public Property ClientId As Integer
        ''' <summary>
        ''' These dates have no initializer, so each starts at Date's minimum value, 1/1/0001 at
        ''' midnight.
        ''' </summary>
        Public Property CreationDate As Date
        Public Property ExpirationDate As Date
        Public Property MaximumProjects As Integer
        Public Property MaximumUsers As Integer
        ''' <summary>
        ''' Status defaults to Active, the zero member of eStatus.
        ''' </summary>
        Public Property Status As eStatus
        Public Property VerificationDate As Date
        ''' <summary>
        ''' LicenseType defaults to Demo, the zero member of eType.
        ''' </summary>
        Public Property LicenseType As eType
        Public Property LicenseKey As String = String.Empty
        Public Property Initial As Boolean
        Public Property SecurityCode As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property SecretQuestion As String = String.Empty
        Public Property SecretAnswer As String = String.Empty
        Public Property IsLibrary As Boolean
        Public Property LibraryName As String = String.Empty
        Public Property Comment As String = String.Empty
        Public Property IsMaster As Boolean
        Public Property ClientType As CLS_ClientInfo.eClientType

        Public Enum eStatus

            Active

            Expired

        End Enum

        Public Enum eType

            Demo

            Definitive

        End Enum
    End Class
End Namespace
