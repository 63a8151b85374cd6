Namespace CRM.EntityObjects
    ''' <summary>
    ''' A sales office record. Unlike the status and market segment records, Name and Description
    ''' have no default, so they stay Nothing until they are set.
    ''' </summary>
    Public Class CLS_SalesOfficeInfo

#Region " Field Name "

#Region " Constants "
        'Nombres de campos de la base de datos.
        Public Class FieldName
            ''' <summary>
            ''' The identifier maps to column num_doc. The other constants use the same text as
            ''' their properties.
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
        End Class
#End Region

#End Region

#Region " Properties "
        ''' <summary>
        ''' Obtiene o establece el valor del identificador de la oficina de ventas. 
        ''' </summary>
        ''' <value>Entero Largo que representa el identificador del las oficinas de ventas.</value>
        ''' <returns>Entero Largo que representa el identificador del las oficinas de ventas.</returns>
        Public Property Id As Long
        ''' <summary>
        ''' Obtiene o establece el valor del nombre de la oficina de ventas.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa el nombre de la oficina de ventas.</value>
        ''' <returns>Cadena de caracteres que representa el nombre de la oficina de ventas.</returns>
        Public Property Name As String
        ''' <summary>
        ''' Obtiene o establece el valor de la descripción de la oficina de ventas.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa la descripción de la oficina de ventas.</value>
        ''' <returns>Cadena de caracteres que representa la descripción de la oficina de ventas.</returns>
        Public Property Description As String

#End Region

    End Class
End Namespace
