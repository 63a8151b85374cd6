' Holds a visual menu's key, name, description, image name and raw image bytes, plus the
' CLS_MenuVisualBotonInfo buttons placed on it; FieldName gives column names, with Id mapped to
' NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_MenuVisualInfo

    Public Property Id As Integer
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Descripcion As String
    Public Property NombreImagen As String
    Public Property Imagen As Byte()
    ''' <summary>
    ''' There is no initializer, so this stays Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Botones As List(Of CLS_MenuVisualBotonInfo)

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descripcion"
        Public Const NombreImagen As String = "NombreImagen"

    End Class

End Class
End Namespace
