Namespace CRM.EntityObjects
    ''' <summary>
    ''' A status with a code, name and description. All three strings default to empty, so a new
    ''' instance never returns Nothing for them. Id is Long.
    ''' </summary>
    Public Class CLS_StatusInfo

#Region " Field Name "

#Region " Constants "
        'Nombres de campos de la base de datos.
        Public Class FieldName
            ''' <summary>
            ''' Only Id maps to a column with a different name, num_doc. A column rename needs a
            ''' change here, while a property rename does not.
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const Code As String = "Code"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
        End Class
#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Obtiene o establece el valor del identificador del Estado.
        ''' </summary>
        ''' <value>Entero Largo que representa el identificador del Estado.</value>
        ''' <returns>Entero Largo que representa el identificador del Estado.</returns>
        Public Property Id As Long

        ''' <summary>
        ''' Obtiene o establece el valor del código del Estado.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa el código del Estado.</value>
        ''' <returns>Cadena de caracteres que representa el código del Estado.</returns>
        Public Property Code() As String = String.Empty

        ''' <summary>
        ''' Obtiene o establece el valor del nombre de la Estado.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa el nombre de la Estado.</value>
        ''' <returns>Cadena de caracteres que representa el nombre de la Estado.</returns>
        Public Property Name() As String = String.Empty

        ''' <summary>
        ''' Obtiene o establece el valor de la descripción de el Estado.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa la descripción del Estado.</value>
        ''' <returns>Cadena de caracteres que representa la descripción del Estado.</returns>
        Public Property Description() As String = String.Empty

#End Region

    End Class
End Namespace
