' Holds one signing user entry that links a user id and a group id with initials and a name.
' FieldName lists the matching columns, with Id read from NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_UsuariosFirmantesInfo

    Public Property Id As Integer
    Public Property IdUsuario As Integer
    Public Property Iniciales As String
    Public Property Nombre As String
    Public Property IdGrupo As Integer

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const IdUsuario As String = "IdUsuario"
        Public Const Iniciales As String = "Iniciales"
        Public Const Nombre As String = "Nombre"
        Public Const IdGrupo As String = "IdGrupo"
    End Class

End Class
End Namespace
