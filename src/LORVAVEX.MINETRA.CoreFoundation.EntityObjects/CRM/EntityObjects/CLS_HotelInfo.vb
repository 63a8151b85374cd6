Namespace CRM.EntityObjects
    ''' <summary>
    ''' Holds a hotel and where its SQL database runs. Server and Port are kept apart, and Port
    ''' defaults to 0, which is not a usable TCP port, so check it before building a connection.
    ''' StatType defaults to the character F, and every string starts empty, so a new instance holds
    ''' no Nothing values. Id is Long, while replication reports keep HotelId as Integer. Unlike the
    ''' other records here, this class declares no column name constants.
    ''' </summary>
    Public Class CLS_HotelInfo

#Region " Properties "
        ''' <summary>
        ''' Obtiene o establece el valor del identificador del hotel.
        ''' </summary>
        ''' <value>Entero Largo que representa el identificador del hotel.</value>
        ''' <returns>Entero Largo que representa el identificador del hotel.</returns>
        Public Property Id As Long
        ''' <summary>
        ''' Obtiene o establece el valor del código que identifica al hotel.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa el código de identificación del hotel.</value>
        ''' <returns>Cadena de caracteres que representa el código de identificación del hotel.</returns>
        Public Property Code() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor del nombre o razón social del hotel.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa el nombre o razón social del hotel.</value>
        ''' <returns>Cadena de caracteres que representa el nombre o razón social del hotel.</returns>
        Public Property Name() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor de la descripción que identifica al hotel.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa la descripción que identifica al hotel.</value>
        ''' <returns>Cadena de caracteres que representa la descripción que identifica al hotel.</returns>
        Public Property Description() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor de la dirección IP o nombre del servidor donde esta corriendo SQL.
        ''' </summary>
        ''' <value>Cadena de caracteres que representa la dirección IP o nombre del servidor donde esta corriendo SQL.</value>
        ''' <returns>Cadena de caracteres que representa la dirección IP o nombre del servidor donde esta corriendo SQL.</returns>
        Public Property Server() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor del número de puerto asignado al servidor de datos SQL.
        ''' </summary>
        ''' <value>Entero que representa el número de puerto asignado al servidor de datos SQL.</value>
        ''' <returns>Entero que representa el número de puerto asignado al servidor de datos SQL.</returns>
        Public Property Port() As Integer
        ''' <summary>
        ''' Obtiene o establece el valor del tipo de Estado.
        ''' </summary>
        ''' <value>Char que representa el tipo de Estado.</value>
        ''' <returns>Char que representa el tipo de Estado.</returns>
        Public Property StatType() As Char = "F"c
        ''' <summary>
        ''' Obtiene o establece el valor del Estado de la conexión permanente con la base de datos del hotel.
        ''' </summary>
        ''' <value>Cadena de Texto que representa el Estado de la conexión.</value>
        ''' <returns>Cadena de Texto que representa el Estado de la conexión.</returns>
        Public Property ConnectionStatus() As String = String.Empty
        ''' <summary>
        ''' Obtiene o establece el valor del correo electrónico del administrador del hotel.
        ''' </summary>
        ''' <value>Cadena de Texto que representa el correo electrónico del administrador del hotel.</value>
        ''' <returns>Cadena de Texto que representa el correo electrónico del administrador del hotel.</returns>
        Public Property EmailHotelAdministrator() As String = String.Empty

#End Region

    End Class
End Namespace
