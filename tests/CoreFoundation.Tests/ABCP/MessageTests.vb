Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports Xunit

''' <summary>
''' Tests how CLS_Message saves, lists, counts and deletes messages and flags, on a fresh database
''' created by the field initialiser for each test instance. NewMessage builds a message that passes
''' validation, so each invalid case changes only one field. Its ScheduleCode ("SC-Message",
''' "SC-Flag", "SC-Schedule") lets FindBy pick a row by type.
''' </summary>
Public Class MessageTests
    Private ReadOnly messages As New CLS_Message With {.ConnectionString = StandInDatabase.NewDatabase()}

    Private Shared Function NewMessage(type As CLS_MessageInfo.eMessageType, destinationId As Integer) As CLS_MessageInfo
        Return New CLS_MessageInfo With {.MessageType = type, .Status = CLS_MessageInfo.eStatus.New, .DestinationId = destinationId,
            .SenderId = 1, .SenderName = "Ana", .Asunto = "Junta", .HTMLField = "<p>Hola</p>", .Message = "Hola", .ScheduleCode = "SC-" & type.ToString()}
    End Function

    <Fact>
    Public Sub SavesAndReadsMessagesAndFlags()
        Dim message As CLS_MessageInfo = NewMessage(CLS_MessageInfo.eMessageType.Message, 2)
        message.NeedReadConfirmation = True
        ' When a read confirmation is asked for, the stored message gets its own id as
        ' IdConfirmationMessage.
        Dim messageId As Integer = messages.Save(message)
        Dim flagId As Integer = messages.Save(NewMessage(CLS_MessageInfo.eMessageType.Flag, 2))
        Dim readFlag As CLS_MessageInfo = NewMessage(CLS_MessageInfo.eMessageType.Flag, 2)
        ' A distinct ScheduleCode keeps this flag out of the FindBy on "SC-Flag" below.
        readFlag.Status = CLS_MessageInfo.eStatus.Read : readFlag.ScheduleCode = "SC-Read"
        Dim readFlagId As Integer = messages.Save(readFlag)

        Assert.True(messageId > 0 AndAlso flagId > messageId)
        Dim stored As CLS_MessageInfo = messages.GetMessage(messageId)
        Assert.Equal(messageId, stored.IdConfirmationMessage)
        Assert.Equal("Junta", stored.Asunto)
        Assert.Equal(flagId, messages.FindBy(New CLS_MessageInfo With {.ScheduleCode = "SC-Flag"}).Single().Id)
        ' The message list holds only the Message-type row; both flags are left out.
        Assert.Equal(messageId, CInt(messages.GetAllMessageByUser(2).Rows.Cast(Of DataRow)().Single()("ID")))
        ' The all-flags lists return read and new flags alike; the ids are sorted because the row
        ' order is not relied on.
        Assert.Equal({flagId, readFlagId}, messages.GetAllFlagsByUser(2).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ID"))).OrderBy(Function(i) i).ToArray())
        Assert.Equal({flagId, readFlagId}, messages.GetFlagsByUser(2).Select(Function(m) m.Id).OrderBy(Function(i) i).ToArray())
        ' Only the flag still in status New counts as new, and user 3 has none.
        Assert.Equal(flagId, messages.GetNewFlags(2).Single().Id)
        Assert.Equal(1, messages.GetNewMessageCount(2))
        Assert.Equal(1, messages.GetNewFlagsCount(2))
        Assert.Equal(0, messages.GetNewFlagsCount(3))
    End Sub

    <Fact>
    Public Sub ReadMessagesCountAsNewAgainWhenSetNotReaded()
        Dim message As CLS_MessageInfo = NewMessage(CLS_MessageInfo.eMessageType.Message, 2)
        message.Status = CLS_MessageInfo.eStatus.Read
        Dim id As Integer = messages.Save(message)
        Assert.Equal(0, messages.GetNewMessageCount(2))
        ' SetNotReaded returns 1 for the one row changed, and the message then counts as new
        ' again.
        Assert.Equal(1, messages.SetNotReaded(id))
        Assert.Equal(1, messages.GetNewMessageCount(2))
    End Sub

    <Fact>
    Public Sub DeletesForTheDestinationTheSenderAndEveryone()
        ' Copies that share sender, DestinoMails, CreationDate and CreationHour count as one
        ' sending to a group.
        Dim sentTogether = Function(destinationId As Integer)
                               Dim m As CLS_MessageInfo = NewMessage(CLS_MessageInfo.eMessageType.Message, destinationId)
                               m.DestinoMails = "Ventas"
                               m.CreationDate = #1/2/2026#
                               m.CreationHour = "10:00"
                               Return messages.Save(m)
                           End Function
        Dim toAreaId As Integer = sentTogether(2)
        sentTogether(3)
        Dim singleId As Integer = messages.Save(NewMessage(CLS_MessageInfo.eMessageType.Message, 4))

        Assert.Equal(3, messages.GetAllSendedMessageByUser(1).Rows.Count)
        ' Deleting the group sending affects both copies (2 rows), so only singleId stays in the
        ' sender's list, yet the copy for user 3 is still in that user's inbox.
        Assert.Equal(2, messages.DeleteSendedMail(toAreaId))
        Assert.Equal(singleId, CInt(messages.GetAllSendedMessageByUser(1).Rows(0)("ID")))
        Assert.Equal(1, messages.GetAllMessageByUser(3).Rows.Count)

        Assert.Equal(1, messages.Delete(singleId))
        ' After Delete, GetMessage returns Nothing for the removed id.
        Assert.Null(messages.GetMessage(singleId))
        messages.DeleteAllMessage()
        ' FindBy with an empty criteria object returns every row, so an empty result means the
        ' table is empty.
        Assert.Empty(messages.FindBy(New CLS_MessageInfo()))
    End Sub

    ''' <summary>
    ''' Each case breaks one rule: destination 0, empty subject, no HTML body, a flag with no plain
    ''' text, a start date in 1949, and a schedule with no end date. A flag is checked on Message
    ''' while a message is checked on HTMLField, yet both report the same text.
    ''' </summary>
    Public Shared ReadOnly Property InvalidMessages As TheoryData(Of String, CLS_MessageInfo)
        Get
            Dim noDestination = NewMessage(CLS_MessageInfo.eMessageType.Message, 0)
            Dim noSubject = NewMessage(CLS_MessageInfo.eMessageType.Message, 2) : noSubject.Asunto = ""
            Dim noBody = NewMessage(CLS_MessageInfo.eMessageType.Message, 2) : noBody.HTMLField = Nothing
            Dim flagWithoutText = NewMessage(CLS_MessageInfo.eMessageType.Flag, 2) : flagWithoutText.Message = ""
            Dim scheduleBefore1950 = NewMessage(CLS_MessageInfo.eMessageType.Schedule, 2)
            scheduleBefore1950.InitialDate = #12/31/1949# : scheduleBefore1950.FinalDate = #1/2/2026#
            Dim scheduleWithoutEnd = NewMessage(CLS_MessageInfo.eMessageType.Schedule, 2) : scheduleWithoutEnd.InitialDate = #1/2/2026#
            Return New TheoryData(Of String, CLS_MessageInfo) From {
                {"El Destinatario del mensaje/bandera no es válido", noDestination},
                {"El campo Asunto es obligatorio!", noSubject},
                {"El campo Mensaje es obligatorio!", noBody},
                {"El campo Mensaje es obligatorio!", flagWithoutText},
                {"""Fecha de Che"" parece no tener un valor válido", scheduleBefore1950},
                {"""Fecha de Finalización"" parece no tener un valor válido", scheduleWithoutEnd}}
        End Get
    End Property

    <Theory>
    <MemberData(NameOf(InvalidMessages))>
    Public Sub RefusesToSaveAnInvalidMessage(expected As String, message As CLS_MessageInfo)
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() messages.Save(message))
        ' Validation errors are rethrown with the "CLS_Mensajes.SAVE => " prefix, and the failed
        ' save stores nothing.
        Assert.StartsWith("CLS_Mensajes.SAVE => ", ex.Message)
        Assert.Contains(expected, ex.Message)
        Assert.Empty(messages.FindBy(New CLS_MessageInfo()))
    End Sub

    <Fact>
    Public Sub CorrectsReversedScheduleDates()
        Dim schedule As CLS_MessageInfo = NewMessage(CLS_MessageInfo.eMessageType.Schedule, 2)
        schedule.InitialDate = #1/2/2026 10:00:00 AM#
        ' An end earlier than the start is replaced by the start plus 30 minutes, so a start of
        ' 10:00 and an end of 9:00 give an end of 10:30.
        schedule.FinalDate = #1/2/2026 9:00:00 AM#
        Dim id As Integer = messages.Save(schedule)
        Assert.Equal(#1/2/2026 10:30:00 AM#, messages.GetMessage(id).FinalDate)
    End Sub
End Class
