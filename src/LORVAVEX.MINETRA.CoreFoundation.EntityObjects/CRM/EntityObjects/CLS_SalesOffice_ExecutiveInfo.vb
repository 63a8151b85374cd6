Namespace CRM.EntityObjects

    ''' <summary>
    ''' Links one sales office to one executive. SalesOfficeId is Integer while the sales office's
    ''' own Id is Long, so an office id above 2,147,483,647 does not fit in this link record.
    ''' </summary>
    Public Class CLS_SalesOffice_ExecutiveInfo

#Region " Field Name "

#Region " Constants "
        'Nombres de campos de la base de datos.
        Public Class FieldName
            ''' <summary>
            ''' Queries must use these column names rather than the property names. The identifier
            ''' column is num_doc.
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const SalesOfficeId As String = "SalesOfficeId"
            Public Const ExecutiveId As String = "ExecutiveId"
        End Class
#End Region

#End Region

#Region " Properties "
        ''' <summary>
        ''' Obtiene o establece el valor del identificador de la tabla: [tblSalesOffice_Executive].
        ''' </summary>
        ''' <value>Integer que representa el identificador de las oficinas de ventas por ejecutivo.</value>
        ''' <returns>Integer que representa el identificador de las oficinas de ventas por ejecutivo.</returns>
        Public Property Id As Integer
        ''' <summary>
        ''' Obtiene o establece el valor del campo: [SalesOfficeId] de la tabla: [tblSalesOffice_Executive].
        ''' </summary>
        ''' <value>Integer que representa el identificador de la oficina de ventas.</value>
        ''' <returns>Integer que representa el identificador de la oficina de ventas.</returns>
        Public Property SalesOfficeId As Integer
        ''' <summary>
        ''' Obtiene o establece el valor del campo: [ExecutiveId] de la tabla: [tblSalesOffice_Executive].
        ''' </summary>
        ''' <value>Integer que representa el identificador del Ejecutivo.</value>
        ''' <returns>Integer que representa el identificador del Ejecutivo.</returns>
        Public Property ExecutiveId As Integer

#End Region

    End Class

End Namespace
