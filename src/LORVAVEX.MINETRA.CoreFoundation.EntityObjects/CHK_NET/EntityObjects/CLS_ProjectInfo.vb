' Carries one project's settings: its identity, and the server, database, user and password for
' several separate databases. It also carries licensing identifiers and library metadata. The
' nested FieldName class lists upper-case column names for code elsewhere to read or write.
' Because the properties have defaults, an instance can be built empty and filled one field at a
' time.
Namespace CHK_NET.EntityObjects
Public Class CLS_ProjectInfo

#Region " Base de Datos"
    ''' <summary>
    ''' Id and CreationDate use a different naming style from the other columns.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "CVE_ENC"
        Public Const CreationDate As String = "FHA_ALTA"

        Public Const ProjectId As String = "PROJECTID"
        Public Const ProjectKey As String = "PROJECTKEY"
        Public Const ProjectCode As String = "PROJECTCODE"
        Public Const ProjectName As String = "PROJECTNAME"

        ''' <summary>
        ''' Each database role has a block of four constants: database, password, server and user.
        ''' </summary>
        Public Const EbookDatabase As String = "EBOOKDATABASE"
        Public Const EbookPassword As String = "EBOOKPASSWORD"
        Public Const EbookServer As String = "EBOOKSERVER"
        Public Const EbookUser As String = "EBOOKUSER"

        Public Const ConfigDatabase As String = "CONFIGDATABASE"
        Public Const ConfigPassword As String = "CONFIGPASSWORD"
        Public Const ConfigServer As String = "CONFIGSERVER"
        Public Const ConfigUser As String = "CONFIGUSER"

        Public Const PasswordDatabase As String = "PASSWORDDATABASE"
        Public Const PasswordPassword As String = "PASSWORDPASSWORD"
        Public Const PasswordServer As String = "PASSWORDSERVER"
        Public Const PasswordUser As String = "PASSWORDUSER"

        Public Const MinetraDatabase As String = "MINETRADATABASE"
        Public Const MinetraPassword As String = "MINETRAPASSWORD"
        Public Const MinetraServer As String = "MINETRASERVER"
        Public Const MinetraUser As String = "MINETRAUSER"

        ''' <summary>
        ''' These licensing, sequence and executable-version columns sit outside the per-database
        ''' blocks.
        ''' </summary>
        Public Const LicenseObjectId As String = "LICENSEOBJECTID"
        Public Const LicenseSerial As String = "LICENSESERIAL"
        Public Const Consecutivo As String = "CONSECUTIVO"
        Public Const ExeVersion As String = "EXE_VERSION"
    End Class
#End Region

#Region " Properties "
    ''' <summary>
    ''' Id, ClientId, IdSerial, LibraryCategory, LibraryPrice and Consecutivo have no initializer
    ''' and start at zero. A zero here can mean either unset or a real zero.
    ''' </summary>
    Public Property Id As Integer
    Public Property ClientId As Integer

    ''' <summary>
    ''' Each database's connection details are stored as separate server, database, user and
    ''' password strings. These start as String.Empty, so callers can compare or concatenate them
    ''' without first checking for Nothing.
    ''' </summary>
    Public Property PasswordServer As String = String.Empty
    Public Property EstuderServer As String = String.Empty
    Public Property EbookServer As String = String.Empty

    Public Property PasswordDatabase As String = String.Empty
    Public Property EstuderDatabase As String = String.Empty
    Public Property EbookDatabase As String = String.Empty

    Public Property PasswordUser As String = String.Empty
    Public Property EstuderUser As String = String.Empty
    Public Property EbookUser As String = String.Empty

    Public Property PasswordPassword As String = String.Empty
    Public Property EstuderPassword As String = String.Empty
    Public Property EbookPassword As String = String.Empty

    Public Property ConfigurationName As String = String.Empty
    ''' <summary>
    ''' Defaults to 1 January 1900 rather than Date.MinValue, so an unassigned creation date reads
    ''' as that fixed date.
    ''' </summary>
    Public Property CreationDate As Date = New Date(1900, 1, 1)
    Public Property ImageName As String = String.Empty
    Public Property IdSerial As Integer
    Public Property Comment As String = String.Empty
    Public Property ProjectKey As String = String.Empty
    Public Property LibraryCategory As Integer
    Public Property LibraryPrice As Decimal
    Public Property LibraryName As String = String.Empty
    ''' <summary>
    ''' Unlike the other string properties, Exe_Version has no initializer. It stays Nothing until
    ''' assigned, so check it before calling string members on it.
    ''' </summary>
    Public Property Exe_Version As String

    ''' <summary>
    ''' These start as String.Empty, so an unlicensed or unloaded project still exposes non-null
    ''' license identifiers.
    ''' </summary>
    Public Property LicenseObjectId As String = String.Empty
    Public Property LicenseSerial As String = String.Empty

    Public Property ProjectName As String = String.Empty
    Public Property ProjectCode As String = String.Empty
    Public Property MinetraServer As String = String.Empty
    Public Property MinetraUser As String = String.Empty
    Public Property MinetraPassword As String = String.Empty
    Public Property MinetraDatabase As String = String.Empty
    Public Property Consecutivo As Integer
#End Region

End Class
End Namespace
