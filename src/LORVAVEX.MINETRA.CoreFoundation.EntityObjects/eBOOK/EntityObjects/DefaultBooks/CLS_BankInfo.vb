Namespace eBook.EntityObjects.DefaultBooks
''' <summary>
''' Clase que agrupa todas las cuentas bancarias que puede tener una compañia
''' dada de alta en el sistema.
''' </summary>
Public Class CLS_BankInfo
#Region "Nested Classes"
    ''' <summary>
    ''' Column names for each property. Only Id differs: it is read from the NUM_DOC column, so
    ''' rename both sides together.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const NombreCorto As String = "NombreCorto"
        Public Const RazonSocial As String = "RazonSocial"

    End Class
#End Region

#Region "Propiedades Series de Documentos"
    Public Property Id As Integer

    Public Property Clave As String

    Public Property NombreCorto As String

    Public Property RazonSocial As String


#End Region

End Class
End Namespace
