' Stand-in for an SMTP server (System.Net.Mail.SmtpClient talks to it). It listens on 127.0.0.1, answers EHLO/HELO, MAIL FROM,
' RCPT TO, DATA, RSET, NOOP and QUIT (no AUTH, no STARTTLS: it does not advertise them), relays nothing, and writes each
' message it receives, as sent, to a .eml file in the folder it is given.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class SmtpServer
    Private ReadOnly _folder As String
    Private ReadOnly _listener As TcpListener
    Private _count As Integer
    ' Byte for byte: what the client sends is what the file holds.
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>Port 0 takes a free port; read it from Port after Start.</summary>
    Public Sub New(port As Integer, folder As String)
        _folder = folder
        _listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        Directory.CreateDirectory(_folder)
        _listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Try
            While True
                Dim client As TcpClient = _listener.AcceptTcpClient()
                Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                t.Start()
            End While
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Latin1)
            Dim writer As New StreamWriter(stream, Latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
            writer.WriteLine("220 localhost SMTP stand-in")
            Try
                While True
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit While
                    Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        Case "EHLO"
                            writer.WriteLine("250 localhost")
                        Case "HELO", "MAIL", "RCPT", "RSET", "NOOP"
                            writer.WriteLine("250 OK")
                        Case "DATA"
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim message As New StringBuilder()
                            Do
                                line = reader.ReadLine()
                                If line Is Nothing OrElse line = "." Then Exit Do
                                If line.StartsWith(".") Then line = line.Substring(1)
                                message.Append(line).Append(vbCrLf)
                            Loop
                            Dim n As Integer = Interlocked.Increment(_count)
                            File.WriteAllText(Path.Combine(_folder, String.Format("{0:D4}-{1}.eml", n, Guid.NewGuid().ToString("N"))), message.ToString(), Latin1)
                            writer.WriteLine("250 OK")
                        Case "QUIT"
                            writer.WriteLine("221 Bye")
                            Exit While
                        Case Else
                            writer.WriteLine("502 Command not implemented")
                    End Select
                End While
            Catch ex As IOException
            End Try
        End Using
    End Sub
End Class
