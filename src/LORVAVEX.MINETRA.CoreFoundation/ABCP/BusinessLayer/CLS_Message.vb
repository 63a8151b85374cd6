Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace ABCP.BusinessLayer
Public Class CLS_Message
    ''' <summary>
    ''' Every call delegates to this data-layer instance, and ConnectionString is read from and
    ''' written straight to it.
    ''' </summary>
    Private _CLS_Message As New DataLayer.CLS_Message
    Public Property ConnectionString() As String
        Get
            Return _CLS_Message.ConnectionString
        End Get
        Set(Value As String)
            _CLS_Message.ConnectionString = Value
        End Set
    End Property
    Public Function GetNewMessageCount(UserId As Integer) As Integer
        Return _CLS_Message.GetNewMessageCount(UserId)
    End Function

    Public Function GetNewFlagsCount(UserId As Integer) As Integer
        Return _CLS_Message.GetNewFlagsCount(UserId)
    End Function

    Public Function GetNewFlags(UserId As Integer) As List(Of CLS_MessageInfo)
        Return _CLS_Message.GetNewFlags(UserId)
    End Function

    ''' <summary>
    ''' Obtiene un mensaje especifico
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMessage(ByVal Id As Integer) As CLS_MessageInfo
        Return _CLS_Message.GetMessage(Id)
    End Function

    ''' <summary>
    ''' Obtiene los mensajes recibidos por el usuario indicado
    ''' </summary>
    ''' <param name="UserId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllMessageByUser(ByVal UserId As Integer) As DataTable
        Return _CLS_Message.GetAllMessageByUser(UserId)
    End Function

    ''' <summary>
    ''' Obtiene las banderas recibidas por el usuario
    ''' </summary>
    ''' <param name="UserId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllFlagsByUser(ByVal UserId As Integer) As DataTable
        Return _CLS_Message.GetAllFlagsByUser(UserId)
    End Function

    ''' <summary>
    ''' Id 0 inserts and any other Id updates, negative values included. Invalid input throws rather
    ''' than returning False. Returns the stored Id, or 0 when the insert yields no positive Id.
    ''' </summary>
    Public Function Save(ByVal MessageInfo As CLS_MessageInfo) As Integer
        If Not MessageInfo Is Nothing Then
            If ConfigurationIsValid(MessageInfo) Then
                If MessageInfo.Id = 0 Then
                    Dim MessageId As Integer = _CLS_Message.Insert(MessageInfo)
                    If MessageId > 0 Then
                        ' The message is its own confirmation message, which needs the new Id, so
                        ' a second write follows the insert. Only in this case does the caller's
                        ' object get the new Id; otherwise its Id stays 0.
                        If MessageInfo.NeedReadConfirmation Then
                            MessageInfo.Id = MessageId
                            MessageInfo.IdConfirmationMessage = MessageId
                            _CLS_Message.Update(MessageInfo)
                        End If
                        Return MessageId
                    End If
                Else
                    _CLS_Message.Update(MessageInfo)
                    Return MessageInfo.Id
                End If
            End If
        Else
            Throw New Exception("El parámetro MessageInfo no puede ser null!")
        End If
    End Function

    ''' <summary>
    ''' Envía una notificación por email al usuario cuando llegue una nueva bandera, sólo si el usuario lo tiene habilitado para recibir
    ''' notificaciones.
    ''' </summary>
    ''' <param name="FlagInfo">Objeto FlagInfo con los datos de la bandera a notificar</param>
    ''' <param name="EstuderConfigurationInfo">Objeto que contiene la configuración SMTP del sistema</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendNotificationEmail(FlagInfo As CLS_MessageInfo, EstuderConfigurationInfo As Estuder.EntityObjects.CLS_EstuderConfigurationInfo) As Boolean
        ' Nothing is sent, and False comes back, when DestinationId is not positive, the user is
        ' not found, the address fails validation or UseMail is off.
        If FlagInfo Is Nothing Then Throw New ArgumentNullException("FlagInfo")
        If EstuderConfigurationInfo Is Nothing Then Throw New Exception("SMTP Configuration is Invalid")
        If FlagInfo.DestinationId > 0 Then
            ' The user lookup uses this object's connection string, so it must be set before this
            ' call.
            Dim UserInfo As CLS_UserInfo = New CLS_User With {.ConnectionString = ConnectionString}.GetEntityObject(FlagInfo.DestinationId)
            With UserInfo
                If Not UserInfo Is Nothing Then
                    If EVRERA.BusinessLayer.CLS_Email.IsValidEmailAddress(.Email) AndAlso .UseMail Then
                        ' The SMTP login is also used as the sender address.
                        EVRERA.BusinessLayer.CLS_Email.SendNotificationEmail(EstuderConfigurationInfo.SmtpServer, EstuderConfigurationInfo.SmtpPort, EstuderConfigurationInfo.SmtpLogin, EstuderConfigurationInfo.SmtpPass, EstuderConfigurationInfo.SmtpSSL, EstuderConfigurationInfo.SmtpLogin, .Email, FlagInfo.ScheduleCode, FlagInfo.Asunto, FlagInfo.Message, FlagInfo.InitialDate, FlagInfo.FinalDate, FlagInfo.Ubicacion)
                        Return True
                    End If
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' Devuelve una colección de objetos MessageInfo a partir de los filtros indicados.
    ''' </summary>
    ''' <param name="MessageInfo">Objeto procesador de filtros</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindBy(ByVal MessageInfo As CLS_MessageInfo) As List(Of CLS_MessageInfo)
        Return _CLS_Message.FindBy(MessageInfo)
    End Function

    ''' <summary>
    ''' Returns True or throws; it never returns False. The thrown message keeps only the text of
    ''' the original error, after a context prefix.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal MessageInfo As CLS_MessageInfo) As Boolean
        Try
            If Not MessageInfo Is Nothing Then
                With MessageInfo
                    If .DestinationId <= 0 Then Throw New Exception("El Destinatario del mensaje/bandera no es válido")
                    ' Plain messages need both the HTML body and a subject; every other type needs
                    ' only the Message text.
                    If .MessageType = CLS_MessageInfo.eMessageType.Message Then
                        If String.IsNullOrEmpty(.HTMLField) Then Throw New Exception("El campo Mensaje es obligatorio!")
                        If String.IsNullOrEmpty(.Asunto) Then Throw New Exception("El campo Asunto es obligatorio!")
                    Else
                        If String.IsNullOrEmpty(.Message) Then Throw New Exception("El campo Mensaje es obligatorio!")
                    End If
                    If .SenderId <= 0 Then Throw New Exception("El Id del Remitente de la bandera no es válido")
                    If String.IsNullOrEmpty(.SenderName) Then Throw New Exception("El Nombre del Remitente de la bandera no es válido")
                    If .MessageType = CLS_MessageInfo.eMessageType.Schedule Then
                        ' Dates before 1950 count as unset, which also rejects the default
                        ' DateTime value.
                        If .InitialDate < New DateTime(1950, 1, 1) Then Throw New Exception("El campo ""Fecha de Che"" parece no tener un valor válido")
                        If .FinalDate < New DateTime(1950, 1, 1) Then Throw New Exception("El campo ""Fecha de Finalización"" parece no tener un valor válido")
                        ' Reversed dates are corrected on the caller's object rather than
                        ' rejected, for example start 10:00 and end 09:00 gives end 10:30.
                        If .InitialDate > .FinalDate Then .FinalDate = .InitialDate.AddMinutes(30)
                    End If
                    Return True
                End With
            Else
                Throw New Exception("El Objeto Destino no es válido")
            End If
        Catch ex As Exception
            Dim Err As String = String.Format("CLS_Mensajes.SAVE => La bandera proporcionada no cumple con los requisitos mínimos. Error => ""{0}""", ex.Message)
            Console.WriteLine(Err)
            Throw New Exception(Err)
        End Try
    End Function

    Public Function Delete(ByVal MessageId As Integer) As Integer
        Return _CLS_Message.Delete(MessageId)
    End Function

    ''' <summary>
    ''' Obtiene una colección de objetos banderas asignados a un usuario
    ''' </summary>
    ''' <param name="UserId">Id del usuario</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFlagsByUser(ByVal UserId As Integer) As List(Of CLS_MessageInfo)
        Return _CLS_Message.GetFlagsByUser(UserId)
    End Function

    ''' <summary>
    ''' Devuelve un conjunto de datos de Mensajes/Banderas enviados por el usuario.
    ''' </summary>
    ''' <param name="SenderId">Id del usuario que envió los mensajes.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllSendedMessageByUser(ByVal SenderId As Integer) As DataTable
        Return _CLS_Message.GetAllSendedMessageByUser(SenderId)
    End Function

    Public Function SetNotReaded(ByVal Id As Integer) As Integer
        Return _CLS_Message.SetNotReaded(Id)
    End Function
    Public Sub DeleteAllMessage()
        _CLS_Message.DeleteAllMessage()
    End Sub

    ''' <summary>
    ''' Emilinación lógica de un mensaje que ha sido enviado.
    ''' Toma en cuenta que se puede eliminar a áreas completas si el remitente lo ha indicado en el momento de escribir el mensaje.
    ''' </summary>
    ''' <param name="Id">Id del mensaje a eliminar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteSendedMail(ByVal Id As Integer) As Integer
        Return _CLS_Message.DeleteSendedMail(Id)
    End Function

    ''' <summary>
    ''' Any failure is rethrown as a plain Exception carrying only the original message.
    ''' </summary>
    Public Function SendByMail(SmtpServer As String, SmtpPort As String, SmtpLogin As String, SmtpPass As String, StrFrom As String, DisplayNameFrom As String, StrTo As List(Of String), StrSubject As String, StrMessage As String, HighPriority As Boolean, UseHTML As Boolean, AttachFileList As List(Of String), EnableSSL As Boolean) As Boolean
        Try
            CLS_Email.SendEmailMessage(SmtpServer, SmtpPort, SmtpLogin, SmtpPass, StrFrom, DisplayNameFrom, StrTo, StrSubject, StrMessage, HighPriority, UseHTML, AttachFileList, EnableSSL)
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function
End Class
End Namespace
