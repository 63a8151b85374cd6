' Stand-in for the licence web service (the SOAP service behind CLS_LicenseServiceProxy), which can't be had here.
' It listens on 127.0.0.1 at the given port and answers every request with a SOAP fault: it refuses every call,
' makes no key and grants no licence. It keeps the SOAPAction of each request it refused.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class LicenseServer
    Private ReadOnly listener As New HttpListener()
    Private worker As Thread

    ''' <summary>The SOAPAction of each call received, in order.</summary>
    Public ReadOnly Property Calls As New List(Of String)

    Public Sub New(port As Integer)
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
    End Sub

    Public Sub Start()
        listener.Start()
        worker = New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Using reader As New StreamReader(context.Request.InputStream)
                reader.ReadToEnd()
            End Using
            SyncLock Calls
                Calls.Add(If(context.Request.Headers("SOAPAction"), String.Empty).Trim(""""c))
            End SyncLock
            Dim body As Byte() = Encoding.UTF8.GetBytes(
                "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault>" &
                "<faultcode>soap:Server</faultcode><faultstring>Licence service refused the request.</faultstring>" &
                "</soap:Fault></soap:Body></soap:Envelope>")
            context.Response.StatusCode = 500
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        End While
    End Sub
End Class
