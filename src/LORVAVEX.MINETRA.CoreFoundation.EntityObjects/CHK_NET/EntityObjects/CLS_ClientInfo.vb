' Holds one client's record as plain properties, a nested FieldName class with each property's
' stored name, and an enum for the client type. Strings start empty. Numbers, the date and the
' type take their type defaults.
Namespace CHK_NET.EntityObjects

    Public Class CLS_ClientInfo

        Public Property Id As Integer

        Public Property Code As String = String.Empty

        Public Property Name As String = String.Empty

        Public Property Address As String = String.Empty

        Public Property Email As String = String.Empty

        Public Property Password As String = String.Empty

        Public Property Comments As String = String.Empty

        Public Property CreationDate As Date

        ''' <summary>
        ''' ParentId defaults to 0 when it is not set.
        ''' </summary>
        Public Property ParentId As Integer

        ''' <summary>
        ''' ClientType defaults to Normal, the enum member with value 0.
        ''' </summary>
        Public Property ClientType As eClientType

        Public Property PhoneNumber As String = String.Empty

        Public Class FieldName

            Public Const Id As String = "ID"

            Public Const Code As String = "CVE_CLIENTE"

            Public Const Name As String = "NOMBRE"

            Public Const Address As String = "DIRECCION"

            Public Const Email As String = "CORREO"

            Public Const Password As String = "PASSWORD"

            Public Const Comments As String = "COMO"

            Public Const CreationDate As String = "FHA_ALTA"

            Public Const ParentId As String = "CVE_PADRE"

            Public Const ClientType As String = "TIPO_CLIENTE"

            Public Const PhoneNumber As String = "TELEFONO"
        End Class

        ''' <summary>
        ''' The members take the implicit values 0 and 1. CLS_LicenseInfo.ClientType uses this same
        ''' enum, so reordering the members changes the numbers behind both properties.
        ''' </summary>
        Public Enum eClientType

            Normal

            Reseller

        End Enum

    End Class

End Namespace
