Namespace CRM.EntityObjects
    ''' <summary>
    ''' Encapsula los datos para almacenar en la base de datos del óptimo.
    ''' </summary>
    Public Class CLS_ReplicationReportInfo

#Region " Field Name "

#Region " Constants "
        'Nombres de campos de la base de datos.
        Public Const Field_Id As String = "num_doc"
        ''' <summary>
        ''' These constants hold the database column names for the properties below. The identifier
        ''' column is num_doc, not Id, as in the other records of this library.
        ''' </summary>
        Public Const Field_ProcessDate As String = "ProcessDate"
        ''' <summary>
        ''' HotelId is Integer while the hotel record's Id is Long, so a hotel id above
        ''' 2,147,483,647 cannot be stored here.
        ''' </summary>
        Public Const Field_HotelId As String = "HotelId"
        ''' <summary>
        ''' Comment starts as an empty string, not Nothing. ProcessDate starts at 1 January 1900
        ''' rather than DateTime.MinValue, so that date is the unset value to test for.
        ''' </summary>
        Public Const Field_Comment As String = "Comment"
        Public Const Field_HasError As String = "HasError"
#End Region

#End Region

#Region " Properties "
        ''' <summary>
        ''' Obtiene o establece el valor del identificador del registro de la tabla:
        ''' ReportReplicaciones
        ''' </summary>
        ''' <value>Integer - Entero que representa el identificador del registro.</value>
        ''' <returns>Integer - Entero que representa el identificador del registro.</returns>
        Public Property Id As Integer
        ''' <summary>
        ''' Obtiene o establece el valor de la Fecha de Procesamiento (ProcessDate) de la tabla:
        ''' ReportReplicaciones
        ''' </summary>
        ''' <value>System.DateTime - Fecha que representa la Fecha de Procesamiento.</value>
        ''' <returns>System.DateTime - Fecha que representa la Fecha de Procesamiento.</returns>
        Public Property ProcessDate As DateTime = New DateTime(1900, 1, 1)
        ''' <summary>
        ''' Obtiene o establece el valor del Identificador del Hotel (HotelId) de la tabla:
        ''' ReportReplicaciones
        ''' </summary>
        ''' <value>Integer - Entero que representa el identificador del hotel.</value>
        ''' <returns>Integer - Entero que representa el identificador del hotel.</returns>
        Public Property HotelId As Integer
        ''' <summary>
        ''' Obtiene o establece el valor del Comentario (Comment) de la tabla:
        ''' ReportReplicaciones
        ''' </summary>
        ''' <value>String - Cadena de caracteres que representa el Comentario.</value>
        ''' <returns>String - Cadena de caracteres que representa el Comentario.</returns>
        Public Property Comment As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el estado de si tuvo error en el proceso de replicación (HasError) de la tabla:
        ''' ReportReplicaciones
        ''' </summary>
        ''' <value>Boolean - Booleano que representa el Estado.</value>
        ''' <returns>Boolean - Booleano que representa el Estado.</returns>
        Public Property HasError As Boolean

#End Region

    End Class
End Namespace
