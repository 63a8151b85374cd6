Namespace CRM.EntityObjects

    ''' <summary>
    ''' Same shape and defaults as the status record: Long Id, with Code, Name and Description
    ''' starting as empty strings. The two classes are not related, so a change to one does not
    ''' carry over to the other.
    ''' </summary>
    Public Class CLS_MarketSegmentInfo

#Region " Field Name "

#Region " Constants "
        'Nombres de campos de la base de datos.
        Public Class FieldName
            ''' <summary>
            ''' The identifier column is num_doc. The other constants match the property names and
            ''' must follow any column rename.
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
        ''' Obtiene o establece el valor del identificador de la tabla: [tblMarketSegment].
        ''' </summary>
        ''' <value>Long que representa el identificador del segmento de mercado.</value>
        ''' <returns>Long que representa el identificador del segmento de mercado.</returns>
        Public Property Id As Long
        ''' <summary>
        ''' Obtiene o establece el valor del campo: [Code] de la tabla: [tblMarketSegment].
        ''' </summary>
        ''' <value>String que representa el código del segmento de mercado.</value>
        ''' <returns>String que representa el código del segmento de mercado.</returns>
        Public Property Code() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor del campo: [Name] de la tabla: [tblMarketSegment].
        ''' </summary>
        ''' <value>String que representa el nombre del segmento de mercado.</value>
        ''' <returns>String que representa el nombre del segmento de mercado.</returns>
        Public Property Name() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor del campo: [Description] de la tabla: [tblMarketSegment].
        ''' </summary>
        ''' <value>String que representa la descripción del nombre del segmento de mercado.</value>
        ''' <returns>String que representa la descripción del nombre del segmento de mercado.</returns>
        Public Property Description() As String = String.Empty

#End Region

    End Class

End Namespace
