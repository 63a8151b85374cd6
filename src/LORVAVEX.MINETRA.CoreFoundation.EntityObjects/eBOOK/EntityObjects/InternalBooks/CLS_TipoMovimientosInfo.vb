' Holds one movement type (Id, Clave, Descripcion); FieldNames gives its column names, with Id
' coming from Num_Doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TipoMovimientosInfo

    Public Property Id As Integer
    Public Property Clave As String
    Public Property Descripcion As String

    Public Class FieldNames
        Public Const Id = "Num_Doc"
        Public Const Clave = "Clave"
        Public Const Descripcion = "Descripcion"
    End Class

End Class


End Namespace
