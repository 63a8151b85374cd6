' Describes one button placed on a visual menu: its parent menu, its key, name and description,
' its kind, its focus colour, its X/Y position and the option it opens. The nested FieldName class
' gives the column name for each property, so code can name columns through constants. The key
' property Id maps to the column NUM_DOC, not to a column called Id.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_MenuVisualBotonInfo
    Public Property Id As Integer
    Public Property IdMenuVisual As Integer
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Descripcion As String
    Public Property TipoBoton As eTipoBoton
    Public Property ColorFoco As eColorFoco
    Public Property CoordenadaX As Integer
    Public Property CoordenadaY As Integer
    Public Property IdOpcion As Integer

    ''' <summary>
    ''' Members take implicit values 0, 1 and 2 in the order they are declared, so adding a member
    ''' in the middle or reordering them changes the number behind each name.
    ''' </summary>
    Public Enum eTipoBoton
        Boton
        Foco
        Link
    End Enum

    Public Enum eColorFoco
        Morado
        Rosa
        Amarillo
        Azul
        Gris
        Verde
        Rojo
        Naranja
    End Enum

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"

        Public Const IdMenuVisual As String = "IdMenuVisual"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descricion"
        Public Const TipoBoton As String = "TipoBoton"
        Public Const ColorFoco As String = "ColorFoco"
        Public Const CoordenadaX As String = "CoordenadaX"
        Public Const CoordenadaY As String = "CoordenadaY"
        Public Const IdOpcion As String = "IdOpcion"
    End Class

End Class
End Namespace
