' Holds one log entry as settable properties, with no logic beyond storage. The nested FieldName
' class gives the stored field name for each property. The eType enumeration lists the kinds of
' entry that LogType can hold.
Namespace Estuder.EntityObjects

    Public Class CLS_BitacoraInfo
        ''' <summary>
        ''' Several stored names differ from their property names, such as UserId stored as
        ''' "UserBita" and Message as "DescBita", so renaming a property leaves its field name
        ''' unchanged.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const UserId As String = "UserBita"
            Public Const CreationDate As String = "FhaBita"
            Public Const LogType As String = "TipoBita"
            Public Const Message As String = "DescBita"
            Public Const Station As String = "NetBita"
            Public Const ModuBita As String = "ModuBita"
            Public Const FormBita As String = "FormBita"
            Public Const UsriniBita As String = "UsriniBita"
            Public Const ElmtBita As String = "ElmtBita"
            Public Const Version As String = "Version"
            Public Const UsrNameBita As String = "UsrNameBita"
        End Class

        ''' <summary>
        ''' Values start at 1, so a new CLS_BitacoraInfo whose LogType is never assigned holds 0,
        ''' which matches no named member.
        ''' </summary>
        Public Enum eType
            Login = 1
            Logout = 2
            EnterMenuOption = 3
            ExitMenuOption = 4
            SystemConfiguration = 5
            Process = 6
            GeneralError = 7
            FirmaDeDocumento = 8
            ClickABoton = 9
            Execute = 10
            Backup = 11
            Satellites = 12
            Chk_Version = 13
            Bitacora = 14
            Form = 15
            EnvioAlerta = 16
        End Enum

        Public Property Id As Int32
        Public Property UserId As Int32
        Public Property CreationDate As System.DateTime
        Public Property LogType As eType
        Public Property Message As String
        Public Property Station As String

        Public Property ModuBita As String
        Public Property FormBita As String
        Public Property UsriniBita As String
        Public Property ElmtBita As Integer
        Public Property Version As String
        Public Property UsrNameBita As String
    End Class

End Namespace
