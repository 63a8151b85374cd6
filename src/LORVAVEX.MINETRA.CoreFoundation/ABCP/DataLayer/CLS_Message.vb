Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.DataLayer
    ''' <summary>
    ''' Messages and flags in table MENSAJES, one row per destination. The text is kept in MLINEA177 and read back from the
    ''' five line columns. Dates before 1753 (what DATETIME cannot hold, e.g. an unset date) are stored as NULL.
    ''' SENDER_DELETED marks a message the sender removed from the sent list.
    ''' </summary>
    Public Class CLS_Message
        ''' <summary>
        ''' The trailing space lets a WHERE or ORDER BY clause be appended directly.
        ''' </summary>
        Private Const SelectAll As String = "SELECT * FROM MENSAJES "
        Public Property ConnectionString As String

        ''' <summary>
        ''' Counts only rows addressed to UserId whose status is still New. Messages already read
        ''' are left out.
        ''' </summary>
        Public Function GetNewMessageCount(UserId As Integer) As Integer
            Return CountNew(UserId, CLS_MessageInfo.eMessageType.Message)
        End Function

        Public Function GetNewFlagsCount(UserId As Integer) As Integer
            Return CountNew(UserId, CLS_MessageInfo.eMessageType.Flag)
        End Function

        ''' <summary>
        ''' Unlike GetFlagsByUser, this returns only flags still in status New, ordered by ascending
        ''' ID.
        ''' </summary>
        Public Function GetNewFlags(UserId As Integer) As List(Of CLS_MessageInfo)
            Return ToList(SqlHelper.ExecuteDatatable(SelectAll & "WHERE MCVEDES77 = @UserId AND MTIPO__77 = @Type AND MSTATUS77 = @Status ORDER BY ID",
                                                     ConnectionString, New SqlParameter("@UserId", UserId),
                                                     New SqlParameter("@Type", CInt(CLS_MessageInfo.eMessageType.Flag)),
                                                     New SqlParameter("@Status", CInt(CLS_MessageInfo.eStatus.New))))
        End Function

        ''' <summary>The message, or Nothing when there is none with that Id.</summary>
        Public Function GetMessage(Id As Integer) As CLS_MessageInfo
            ' ToList gives an empty list when no row matches, and FirstOrDefault then returns
            ' Nothing.
            Return ToList(SqlHelper.ExecuteDatatable(SelectAll & "WHERE ID = @Id", ConnectionString, New SqlParameter("@Id", Id))).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Returns the raw DataTable with every status, newest creation date first. Rows with the
        ''' same date are ordered by descending ID.
        ''' </summary>
        Public Function GetAllMessageByUser(UserId As Integer) As DataTable
            Return ByDestination(UserId, CLS_MessageInfo.eMessageType.Message)
        End Function

        Public Function GetAllFlagsByUser(UserId As Integer) As DataTable
            Return ByDestination(UserId, CLS_MessageInfo.eMessageType.Flag)
        End Function

        ''' <summary>
        ''' Returns the same rows and order as GetAllFlagsByUser, mapped through FromRow into
        ''' objects.
        ''' </summary>
        Public Function GetFlagsByUser(UserId As Integer) As List(Of CLS_MessageInfo)
            Return ToList(GetAllFlagsByUser(UserId))
        End Function

        Public Function GetAllSendedMessageByUser(SenderId As Integer) As DataTable
            ' ISNULL treats a NULL SENDER_DELETED as 0, so rows never marked by DeleteSendedMail
            ' still appear. Only rows set to 1 drop off the list.
            Return SqlHelper.ExecuteDatatable(SelectAll & "WHERE MSENDER77 = @SenderId AND ISNULL(SENDER_DELETED, 0) = 0 ORDER BY MFHACAP77 DESC, ID DESC",
                                              ConnectionString, New SqlParameter("@SenderId", SenderId))
        End Function

        ''' <summary>Returns the new Id.</summary>
        Public Function Insert(MessageInfo As CLS_MessageInfo) As Integer
            ' Each parameter is named "@" plus its column, so Substring(1) recovers the column
            ' name for the column list. Id is not among the parameters, so the database assigns
            ' it.
            Dim parameters As List(Of SqlParameter) = ToParameters(MessageInfo)
            Dim sql As String = String.Format("INSERT INTO MENSAJES ({0}) VALUES ({1}); SELECT SCOPE_IDENTITY();",
                                              String.Join(", ", parameters.Select(Function(p) p.ParameterName.Substring(1))),
                                              String.Join(", ", parameters.Select(Function(p) p.ParameterName)))
            ' SCOPE_IDENTITY returns the identity made by this INSERT as a decimal, and CInt turns
            ' it into the Integer Id.
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString, parameters.ToArray()))
        End Function

        Public Function Update(MessageInfo As CLS_MessageInfo) As Integer
            ' Every column in ToParameters is written, so a property left as Nothing overwrites
            ' the stored value with NULL.
            Dim parameters As List(Of SqlParameter) = ToParameters(MessageInfo)
            Dim sql As String = String.Format("UPDATE MENSAJES SET {0} WHERE ID = @Id",
                                              String.Join(", ", parameters.Select(Function(p) p.ParameterName.Substring(1) & " = " & p.ParameterName)))
            ' @Id is added only after the SET list is built, so ID stays out of the SET clause and
            ' is used only in WHERE. The result is the number of rows changed, 0 when the Id does
            ' not exist.
            parameters.Add(New SqlParameter("@Id", MessageInfo.Id))
            Return SqlHelper.ExecuteNonQuery(sql, ConnectionString, parameters.ToArray())
        End Function

        ''' <summary>
        ''' Filters on the values set in MessageInfo: Id, DestinationId, SenderId, ActivityId, IdConfirmationMessage (when
        ''' above 0) and ScheduleCode (when not empty). Type and status are not filtered.
        ''' </summary>
        Public Function FindBy(MessageInfo As CLS_MessageInfo) As List(Of CLS_MessageInfo)
            Dim filters As New List(Of String)
            Dim parameters As New List(Of SqlParameter)
            ' Uses the column name both for the condition and, prefixed with "@", for the
            ' parameter name. For any column X this produces "X = @X" with a matching parameter.
            Dim add = Sub(column As String, value As Object)
                          filters.Add(column & " = @" & column)
                          parameters.Add(New SqlParameter("@" & column, value))
                      End Sub
            With MessageInfo
                ' Zero or a negative number means "do not filter on this field". With
                ' DestinationId 5 and SenderId 3 set and the rest left at 0, exactly two
                ' conditions are joined by AND.
                If .Id > 0 Then add(CLS_MessageInfo.FieldName.Id, .Id)
                If .DestinationId > 0 Then add(CLS_MessageInfo.FieldName.DestinationId, .DestinationId)
                If .SenderId > 0 Then add(CLS_MessageInfo.FieldName.SenderId, .SenderId)
                If .ActivityId > 0 Then add(CLS_MessageInfo.FieldName.ActivityId, .ActivityId)
                If .IdConfirmationMessage > 0 Then add(CLS_MessageInfo.FieldName.IdConfirmationMessage, .IdConfirmationMessage)
                If Not String.IsNullOrEmpty(.ScheduleCode) Then add(CLS_MessageInfo.FieldName.ScheduleCode, .ScheduleCode)
            End With
            ' When nothing is set, no WHERE clause is added and every row of MENSAJES is returned.
            Dim where As String = If(filters.Count = 0, "", "WHERE " & String.Join(" AND ", filters) & " ")
            Return ToList(SqlHelper.ExecuteDatatable(SelectAll & where & "ORDER BY ID", ConnectionString, parameters.ToArray()))
        End Function

        ''' <summary>
        ''' Returns the number of rows deleted, 0 when no row has that Id.
        ''' </summary>
        Public Function Delete(MessageId As Integer) As Integer
            Return SqlHelper.ExecuteNonQuery("DELETE FROM MENSAJES WHERE ID = @Id", ConnectionString, New SqlParameter("@Id", MessageId))
        End Function

        ''' <summary>
        ''' Puts the message back to status New, so it is counted again by GetNewMessageCount or
        ''' GetNewFlagsCount.
        ''' </summary>
        Public Function SetNotReaded(Id As Integer) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE MENSAJES SET MSTATUS77 = @Status WHERE ID = @Id", ConnectionString,
                                             New SqlParameter("@Status", CInt(CLS_MessageInfo.eStatus.New)), New SqlParameter("@Id", Id))
        End Function

        ''' <summary>
        ''' Removes every row in the table, for all users, senders and types.
        ''' </summary>
        Public Sub DeleteAllMessage()
            SqlHelper.ExecuteNonQuery("DELETE FROM MENSAJES", ConnectionString)
        End Sub

        ''' <summary>
        ''' Takes the message off its sender's sent list (the rows stay for their destinations). A message the sender wrote
        ''' to a whole area (DestinoMails set) left one row per destination, all with the same sender, DestinoMails and
        ''' creation date and hour; those go off the list together. Returns the rows marked.
        ''' </summary>
        Public Function DeleteSendedMail(Id As Integer) As Integer
            ' A row is marked when it is the Id row itself, or when its DestinoMails is not empty
            ' and the Id row shares its sender, DestinoMails, date and hour. If the Id row has an
            ' empty DestinoMails, no other row can match, because a matching row would need a
            ' non-empty value equal to the empty one. A NULL in any compared column makes the
            ' equality fail, so that row is marked only by its own Id.
            Return SqlHelper.ExecuteNonQuery("UPDATE MENSAJES SET SENDER_DELETED = 1 WHERE ID = @Id OR (DestinoMails <> '' AND EXISTS (" &
                                             "SELECT 1 FROM MENSAJES AS m WHERE m.ID = @Id AND m.MSENDER77 = MENSAJES.MSENDER77 AND m.DestinoMails = MENSAJES.DestinoMails" &
                                             " AND m.MFHACAP77 = MENSAJES.MFHACAP77 AND m.MHRACAP77 = MENSAJES.MHRACAP77))",
                                             ConnectionString, New SqlParameter("@Id", Id))
        End Function

        ''' <summary>
        ''' Shared by both count methods. Only the message type differs between them.
        ''' </summary>
        Private Function CountNew(UserId As Integer, Type As CLS_MessageInfo.eMessageType) As Integer
            Return CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM MENSAJES WHERE MCVEDES77 = @UserId AND MTIPO__77 = @Type AND MSTATUS77 = @Status",
                                                ConnectionString, New SqlParameter("@UserId", UserId), New SqlParameter("@Type", CInt(Type)),
                                                New SqlParameter("@Status", CInt(CLS_MessageInfo.eStatus.New))))
        End Function

        ''' <summary>
        ''' Filters on destination and type only, so rows of every status are returned.
        ''' </summary>
        Private Function ByDestination(UserId As Integer, Type As CLS_MessageInfo.eMessageType) As DataTable
            Return SqlHelper.ExecuteDatatable(SelectAll & "WHERE MCVEDES77 = @UserId AND MTIPO__77 = @Type ORDER BY MFHACAP77 DESC, ID DESC",
                                              ConnectionString, New SqlParameter("@UserId", UserId), New SqlParameter("@Type", CInt(Type)))
        End Function

        ''' <summary>One parameter per column, named "@" and the column.</summary>
        Private Shared Function ToParameters(m As CLS_MessageInfo) As List(Of SqlParameter)
            Dim values As New List(Of KeyValuePair(Of String, Object)) From {
                Pair(CLS_MessageInfo.FieldName.Type, CInt(m.MessageType)),
                Pair(CLS_MessageInfo.FieldName.Status, CInt(m.Status)),
                Pair(CLS_MessageInfo.FieldName.DestinationId, m.DestinationId),
                Pair(CLS_MessageInfo.FieldName.SenderName, m.SenderName),
                Pair(CLS_MessageInfo.FieldName.CreationDate, DateValue(m.CreationDate)),
                Pair(CLS_MessageInfo.FieldName.CreationHour, m.CreationHour),
                Pair(CLS_MessageInfo.FieldName.InitialDate, DateValue(m.InitialDate)),
                Pair(CLS_MessageInfo.FieldName.FinalDate, DateValue(m.FinalDate)),
                Pair(CLS_MessageInfo.FieldName.MessageLine1, m.Message),
                Pair(CLS_MessageInfo.FieldName.SenderId, m.SenderId),
                Pair(CLS_MessageInfo.FieldName.RequireConfirmation, m.NeedReadConfirmation),
                Pair(CLS_MessageInfo.FieldName.Asunto, m.Asunto),
                Pair(CLS_MessageInfo.FieldName.Ubicacion, m.Ubicacion),
                Pair(CLS_MessageInfo.FieldName.ScheduleCode, m.ScheduleCode),
                Pair(CLS_MessageInfo.FieldName.ActivityId, m.ActivityId),
                Pair(CLS_MessageInfo.FieldName.HTMLField, m.HTMLField),
                Pair(CLS_MessageInfo.FieldName.IdConfirmationMessage, m.IdConfirmationMessage),
                Pair(CLS_MessageInfo.FieldName.DestinoMails, m.DestinoMails),
                Pair(CLS_MessageInfo.FieldName.IdHelp1, m.IdHelp1),
                Pair(CLS_MessageInfo.FieldName.IdHelp2, m.IdHelp2),
                Pair(CLS_MessageInfo.FieldName.IdHelp3, m.IdHelp3),
                Pair(CLS_MessageInfo.FieldName.Ayuda1, m.Ayuda1),
                Pair(CLS_MessageInfo.FieldName.Ayuda2, m.Ayuda2),
                Pair(CLS_MessageInfo.FieldName.Ayuda3, m.Ayuda3),
                Pair(CLS_MessageInfo.FieldName.InitialHour, m.InitialHour)}
            ' Only a reference value such as a Nothing string becomes DBNull here, while an empty
            ' string is stored as an empty string. Numbers and Booleans are boxed, so they are
            ' never Nothing and are always written, even when they are 0 or False.
            Return values.Select(Function(v) New SqlParameter("@" & v.Key, If(v.Value, DBNull.Value))).ToList()
        End Function

        Private Shared Function Pair(Column As String, Value As Object) As KeyValuePair(Of String, Object)
            Return New KeyValuePair(Of String, Object)(Column, Value)
        End Function

        Private Shared Function DateValue(d As Date) As Object
            ' 1753-01-01 is the earliest value a SQL Server DATETIME accepts. An unset Date
            ' (0001-01-01) is stored as NULL, and FromRow reads that NULL back as the default Date
            ' again.
            If d < New Date(1753, 1, 1) Then Return DBNull.Value
            Return d
        End Function

        Private Shared Function ToList(dt As DataTable) As List(Of CLS_MessageInfo)
            ' Builds one object per row and keeps the row order of the query.
            Return dt.Rows.Cast(Of DataRow)().Select(Function(dr) FromRow(dr)).ToList()
        End Function

        Private Shared Function FromRow(dr As DataRow) As CLS_MessageInfo
            ' Id, type and status are converted directly, so a NULL in any of them throws. Every
            ' other column goes through Value and falls back to the type's default.
            Return New CLS_MessageInfo With {
                .Id = CInt(dr(CLS_MessageInfo.FieldName.Id)),
                .MessageType = CType(CInt(dr(CLS_MessageInfo.FieldName.Type)), CLS_MessageInfo.eMessageType),
                .Status = CType(CInt(dr(CLS_MessageInfo.FieldName.Status)), CLS_MessageInfo.eStatus),
                .DestinationId = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.DestinationId),
                .SenderName = Value(Of String)(dr, CLS_MessageInfo.FieldName.SenderName),
                .CreationDate = Value(Of Date)(dr, CLS_MessageInfo.FieldName.CreationDate),
                .CreationHour = Value(Of String)(dr, CLS_MessageInfo.FieldName.CreationHour),
                .InitialDate = Value(Of Date)(dr, CLS_MessageInfo.FieldName.InitialDate),
                .FinalDate = Value(Of Date)(dr, CLS_MessageInfo.FieldName.FinalDate),
                .Message = Value(Of String)(dr, CLS_MessageInfo.FieldName.MessageLine1) & Value(Of String)(dr, CLS_MessageInfo.FieldName.MessageLine2) &
                           Value(Of String)(dr, CLS_MessageInfo.FieldName.MessageLine3) & Value(Of String)(dr, CLS_MessageInfo.FieldName.MessageLine4) &
                           Value(Of String)(dr, CLS_MessageInfo.FieldName.MessageLine5),
                .SenderId = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.SenderId),
                .NeedReadConfirmation = Value(Of Boolean)(dr, CLS_MessageInfo.FieldName.RequireConfirmation),
                .Asunto = Value(Of String)(dr, CLS_MessageInfo.FieldName.Asunto),
                .Ubicacion = Value(Of String)(dr, CLS_MessageInfo.FieldName.Ubicacion),
                .ScheduleCode = Value(Of String)(dr, CLS_MessageInfo.FieldName.ScheduleCode),
                .ActivityId = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.ActivityId),
                .HTMLField = Value(Of String)(dr, CLS_MessageInfo.FieldName.HTMLField),
                .IdConfirmationMessage = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.IdConfirmationMessage),
                .DestinoMails = Value(Of String)(dr, CLS_MessageInfo.FieldName.DestinoMails),
                .IdHelp1 = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.IdHelp1),
                .IdHelp2 = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.IdHelp2),
                .IdHelp3 = Value(Of Integer)(dr, CLS_MessageInfo.FieldName.IdHelp3),
                .Ayuda1 = Value(Of String)(dr, CLS_MessageInfo.FieldName.Ayuda1),
                .Ayuda2 = Value(Of String)(dr, CLS_MessageInfo.FieldName.Ayuda2),
                .Ayuda3 = Value(Of String)(dr, CLS_MessageInfo.FieldName.Ayuda3),
                .InitialHour = Value(Of String)(dr, CLS_MessageInfo.FieldName.InitialHour)}
        End Function

        ''' <summary>The column's value, or the type's default when it is NULL.</summary>
        Private Shared Function Value(Of T)(dr As DataRow, Column As String) As T
            ' Returning Nothing from a generic function gives the default of T: 0 for Integer,
            ' False for Boolean, Date.MinValue for Date and Nothing for String. A Nothing string
            ' joins as empty text in the Message concatenation.
            If IsDBNull(dr(Column)) Then Return Nothing
            ' CType unboxes the stored value to T. The column's type must therefore convert to T.
            Return CType(dr(Column), T)
        End Function
    End Class
End Namespace
