' Describes one step of a workflow cycle: the cycle it belongs to, its key, name and description,
' and its place in the cycle. It also records whether a document can be imported at that step and
' whether it is digitised for signing, and it holds the step's rules as text. FieldNames maps each
' property to its column, with Id mapped to Num_Doc.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_PasosFlujoDeTrabajoInfo
        Inherits Object
        Public Property Id As Integer
        ''' <summary>
        ''' Unlike the Integer Id, the cycle id is a String, so its values are held as text and not
        ''' as numbers.
        ''' </summary>
        Public Property IdCiclo As String
        Public Property ClavePaso As String
        Public Property Nombre As String
        Public Property Descripcion As String
        ''' <summary>
        ''' This is the step's position within its cycle, and it reads 0 until it is set.
        ''' </summary>
        Public Property OrdenDelPaso As Integer
        Public Property PermiteImportarDocto As Boolean
        Public Property DigitalizaParaFirmar As Boolean
        Public Property ReglasPaso As String

        Public Class FieldNames
            Public Const Id As String = "Num_Doc"
            Public Const IdCiclo As String = "IdCiclo"
            Public Const ClavePaso As String = "ClavePaso"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"
            Public Const OrdenDelPaso As String = "OrdenDelPaso"
        Public Const PermiteImportarDocto As String = "PermiteImportarDocto"
            Public Const DigitalizaParaFirmar As String = "DigitalizaParaFirmar"
            Public Const ReglasPaso As String = "ReglasPaso"
        End Class

    End Class
End Namespace
