Imports System.Data.SqlClient
Imports System.IO
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class EmailTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "lorvavex-mail-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Port 0 lets the system pick a free port; the tests send to the port reported by smtp.Port.
    ''' </summary>
    Private ReadOnly smtp As New SmtpStandIn.SmtpServer(0, folder)
    Private ReadOnly messages As New CLS_Message With {.ConnectionString = StandInDatabase.NewDatabase()}

    Public Sub New()
        smtp.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        smtp.Stop()
    End Sub

    Private Function Sent() As String()
        ' Files are sorted by name so the order returned does not depend on the file system.
        Return Directory.GetFiles(folder, "*.eml").OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    Private Function AddUser(email As String, useMail As Boolean) As Integer
        ' SCOPE_IDENTITY gives the id of the row just inserted, which the test then uses as a
        ' message DestinationId; every user shares the login 'u'.
        Return CInt(SqlHelper.ExecuteScalar("INSERT INTO USUARIOS (LOGIN, NOMBREPW, EMAIL, USAR_EMAIL) VALUES ('u', 'Usuario', @Email, @UseMail); SELECT SCOPE_IDENTITY();",
                                            messages.ConnectionString, New SqlParameter("@Email", email), New SqlParameter("@UseMail", useMail)))
    End Function

    <Fact>
    Public Sub NotifiesAFlagOnlyToAUserWhoTakesMailAtAValidAddress()
        Dim config As New CLS_EstuderConfigurationInfo With {.SmtpServer = "127.0.0.1", .SmtpPort = smtp.Port, .SmtpLogin = "avisos@example.com", .SmtpPass = "x"}
        Dim results As New List(Of Boolean)
        ' One user for each case: a valid address with mail enabled, a valid address with mail
        ' disabled, and an address that is not one.
        For Each destinationId As Integer In {AddUser("ana@example.com", True), AddUser("luis@example.com", False), AddUser("no-es-correo", True)}
            results.Add(messages.SendNotificationEmail(New CLS_MessageInfo With {.DestinationId = destinationId, .Asunto = "Junta", .Message = "Revisar el plan",
                                                                                 .InitialDate = #1/2/2026 10:00:00 AM#, .FinalDate = #1/2/2026 11:00:00 AM#}, config))
        Next
        Assert.Equal({True, False, False}, results)
        ' Single fails unless exactly one message reached the server, so the two refused cases
        ' sent nothing.
        Dim mail As String = Sent().Single()
        Assert.Contains("From: avisos@example.com", mail)
        Assert.Contains("To: ana@example.com", mail)
        Assert.Contains("Subject: Junta", mail)
    End Sub

    <Fact>
    Public Sub SendsByMailToAListWithAttachments()
        Dim attachment As String = Path.Combine(folder, "plan.txt")
        File.WriteAllText(attachment, "plan")
        Assert.True(messages.SendByMail("127.0.0.1", smtp.Port.ToString(), "", "", "jefe@example.com", "Jefe", New List(Of String) From {"a@example.com", "b@example.com"},
                                        "Informe", "<b>Listo</b>", True, True, New List(Of String) From {attachment}, False))
        Dim mail As String = Sent().Single()
        ' Both recipients go into one message and are listed in a single To header.
        Assert.Contains("To: a@example.com, b@example.com", mail)
        Assert.Contains("Subject: Informe", mail)
        Assert.Contains("<b>Listo</b>", mail)
        Assert.Contains("filename=plan.txt", mail)
    End Sub

    <Fact>
    Public Sub SendByMailReportsAFailedSend()
        ' An attachment path that does not exist makes SendByMail throw, with the file name in the
        ' message, and nothing reaches the server.
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() messages.SendByMail("127.0.0.1", smtp.Port.ToString(), "", "", "jefe@example.com", "Jefe",
                                                                                     New List(Of String) From {"a@example.com"}, "Informe", "x", False, False,
                                                                                     New List(Of String) From {Path.Combine(folder, "missing.txt")}, False))
        Assert.Contains("missing.txt", ex.Message)
        Assert.Empty(Sent())
    End Sub
End Class
