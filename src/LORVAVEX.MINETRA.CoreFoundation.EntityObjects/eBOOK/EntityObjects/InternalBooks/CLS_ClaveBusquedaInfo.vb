' Carries one search key with its description and a SAT policy type, with FieldNames giving the
' column names for reading them.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ClaveBusquedaInfo
#Region " Field Names Collection "
    Class FieldNames

        Public Const CveBusqueda As String = "CveBusqueda"
        Public Const Descripcion As String = "Descripcion"
        ''' <summary>
        ''' This constant has no matching property in the class.
        ''' </summary>
        Public Const CveEquivContpaq As String = "CveEquivContpaq"
        Public Const TipoPolizaSAT As String = "TipoPolizaSAT"

    End Class
#End Region

    Public Property CveBusqueda As String
    Public Property Descripcion As String
    Public Property TipoPolizaSAT As String
End Class
End Namespace
