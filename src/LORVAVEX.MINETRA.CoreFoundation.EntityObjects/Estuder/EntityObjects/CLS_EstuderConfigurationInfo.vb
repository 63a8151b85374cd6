' Holds one configuration record as settable properties covering client identity, images, SMTP,
' backups, proxy, culture and log retention. The nested FieldName class supplies the stored field
' name for most properties, and backupsFrecuency gives the backup schedule values. No logic runs
' here beyond the property initializers, which set the starting values every new instance carries.
Namespace Estuder.EntityObjects
    Public Class CLS_EstuderConfigurationInfo
        ''' <summary>
        ''' These two constants repeat the literals used to initialize ImageName and LogoFileName
        ''' below, and editing one does not update the other.
        ''' </summary>
        Public Const DefaultImageName As String = "minetra.jpg"
        Public Const DefaultLogoName As String = "logoMinetra.png"
        ''' <summary>
        ''' Some constants do not share their property's name, for example AdminEmail for
        ''' AdministratorEmail, BackupDays for BackupNotificationDays and ImageBytes for Image,
        ''' while RazonSocial and Theme have no constant here.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const ClientName As String = "Nombre"
            Public Const ClientAddress As String = "Direccion"
            Public Const CompanyName As String = "Empresa"
            Public Const ImageName As String = "NombreImg"
            Public Const ImageBytes As String = "Imagen"
            Public Const SmtpServer As String = "SmtpServer"
            Public Const SmtpPort As String = "SmtpPort"
            Public Const SmtpLogin As String = "SmtpLogin"
            Public Const SmtpPassword As String = "SmtpPass"
            Public Const SmtpSSL As String = "SmtpSSL"
            Public Const AdminEmail As String = "AdminEmail"
            Public Const BackupNotification As String = "RespAvisos"
            Public Const BackupDays As String = "RespDias"
            Public Const BackupDirectory As String = "RespDirect"
            Public Const BackupFrecuency As String = "BackupFrecuency"
            Public Const LogoFileName As String = "LogoFileName"
            Public Const LogoFileData As String = "LogoFileData"
            Public Const IsProxy As String = "IsProxy"
            Public Const ProxyServer As String = "ProxyServer"
            Public Const ProxyPort As String = "ProxyPort"
            Public Const ProxyDomain As String = "ProxyDomain"
            Public Const ProxyLogin As String = "ProxyLogin"
            Public Const ProxyPassword As String = "ProxyPass"
            Public Const IsTraining As String = "IsTraining"
            Public Const LastProductionProjectId As String = "LastProductionProjectId"
            Public Const OptionTypeId As String = "OptionTypeId"
            Public Const UserName As String = "UserName"
            Public Const CultureFormat As String = "CultureFormat"
            Public Const BitacoraDays As String = "BitacoraDays"
            Public Const BitacoraStorage As String = "BitacoraStorage"
        End Class

        ''' <summary>
        ''' Nunca is 0, the enum default, so BackupFrecuency on a new instance is Nunca until it is
        ''' assigned.
        ''' </summary>
        Public Enum backupsFrecuency
            Nunca = 0
            Siempre = 1
            PorDia = 2
        End Enum

        Public Property OptionTypeId As Int32
        Public Property Id As Int32
        ''' <summary>
        ''' Text properties initialized to String.Empty are not Nothing on a new instance.
        ''' SmtpServer, ProxyServer, ProxyDomain, CultureFormat, UserName and Theme start as
        ''' Nothing, as do the Image and LogoFileData arrays.
        ''' </summary>
        Public Property ClientName As String = String.Empty
        Public Property ClientAddress As String = String.Empty
        Public Property RazonSocial As String = String.Empty
        Public Property ImageName As String = "minetra.jpg"
        Public Property Image As Byte()
        Public Property SmtpServer As String
        Public Property SmtpPort As Int32
        Public Property SmtpLogin As String = String.Empty
        Public Property SmtpPass As String = String.Empty
        Public Property SmtpSSL As Boolean
        Public Property AdministratorEmail As String = String.Empty
        Public Property BackupNotification As Boolean
        Public Property BackupNotificationDays As Int32
        Public Property BackupDirectory As String = String.Empty
        Public Property BackupFrecuency As backupsFrecuency
        Public Property CultureFormat As String
        Public Property LogoFileName As String = "logoMinetra.png"
        Public Property LogoFileData As Byte()
        Public Property IsProxy As Boolean
        Public Property ProxyServer As String
        Public Property ProxyPort As Int32
        Public Property ProxyDomain As String
        Public Property ProxyLogin As String = String.Empty
        Public Property ProxyPass As String = String.Empty
        Public Property IsTraining As Boolean
        ''' <summary>
        ''' Both start at -1 rather than 0, so a value that was never assigned can be told apart
        ''' from an explicit 0.
        ''' </summary>
        Public Property BitacoraDays As Integer = -1
        Public Property BitacoraStorage As Integer = -1

        Public Property LastProductionProjectId As Integer
        Public Property UserName As String
        Public Property Theme As String
    End Class
End Namespace
