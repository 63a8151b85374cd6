' Holds one day-and-month entry with a description, plus the string keys for its fields; Dia and
' Mes are plain Integers with no range checks.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_FechasInfo 
    Public Class FieldNames
        Public Const Id As String = "ID"
        Public Const Dia As String = "Dia"
        Public Const Mes As String = "Mes"
        Public Const Descripcion As String = "Descripcion"      
    End Class

#Region "Properties"

    Public Property Id As Integer
    Public Property Dia As Integer
    Public Property Mes As Integer
    Public Property Descripcion As String
#End Region
End Class
End Namespace
