Namespace BusinessLayer
    ''' <summary>
    ''' The configuration the calling program sets in [GLOBAL].CONFIG.
    ''' </summary>
    Public Class CLS_Config99
        Public Property SystemConnectionString As String
        Public Property PassConnectionString As String
        Public Property ProjectCode As String

        ''' <summary>
        ''' The same connection as PassConnectionString, under the name that older callers read.
        ''' </summary>
        Public ReadOnly Property CONN_STRING_PASS As String
            Get
                Return PassConnectionString
            End Get
        End Property
    End Class
End Namespace
