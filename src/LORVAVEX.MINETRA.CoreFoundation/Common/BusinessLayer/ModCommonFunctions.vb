' Holds shared helpers for the other layers: mail server settings, DataTable loading with input
' checks, and character stripping. The GetDataTable overloads reject blank input before calling
' the data layer. On any error they write to the console and rethrow.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace Common.BusinessLayer
    Public Module ModCommonFunctions

        Enum Systems
            eBook
            Estuder
            Password
        End Enum
        ''' <summary>
        ''' These are public, writable module fields. They are set when the module is first used,
        ''' and the decryption calls run at that point.
        ''' </summary>
        Public LorvavexSmtpServer As String = "smtp.gmail.com"
        Public LorvavexSmtpPort As Integer = 587
        Public LorvavexSmtpLogin As String = CLS_Encryption.AES256_Decrypt("ENCRYPTED_SMTP_LOGIN_PLACEHOLDER")
        Public LorvavexSmtpPass As String = CLS_Encryption.AES256_Decrypt("ENCRYPTED_SMTP_PASSWORD_PLACEHOLDER")

        ''' <summary>
        ''' ProgressValue and ProgressMaximum are passed ByRef so the data layer's progress updates
        ''' reach the caller.
        ''' </summary>
        Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String, ByRef ProgressValue As Integer, _
                                    ByRef ProgressMaximum As Integer) As DataTable
            Dim tbl As DataTable = Nothing
            Try
                ' Trim makes a whitespace-only SQL statement or connection string count as
                ' missing.
                If Not SQLStatement Is Nothing AndAlso SQLStatement.Trim <> String.Empty AndAlso Not ConnectionString Is Nothing AndAlso ConnectionString.Trim <> String.Empty Then
                    tbl = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.Functions.GetDataTable(SQLStatement, ConnectionString, ProgressValue, ProgressMaximum)
                Else
                    ' This validation exception is raised inside the Try, so it is also written to
                    ' the console by the Catch before reaching the caller.
                    Throw New Exception("No se especifico SQL o conexion para obtener la tabla")
                End If
            Catch ex As Exception
                Console.WriteLine("Error getting datatable." & ex.Message)
                Throw ex
            End Try
            Return tbl
        End Function

        Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String) As DataTable
            Dim tbl As DataTable = Nothing
            Try
                If Not SQLStatement Is Nothing AndAlso SQLStatement.Trim <> String.Empty AndAlso Not ConnectionString Is Nothing AndAlso ConnectionString.Trim <> String.Empty Then
                    tbl = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.Functions.GetDataTable(SQLStatement, ConnectionString)
                Else
                    Throw New Exception("No se especifico SQL o conexion para obtener la tabla")
                End If
            Catch ex As Exception
                Console.WriteLine("Error getting datatable." & ex.Message)
                Throw ex
            End Try
            Return tbl
        End Function

        ''' <summary>
        ''' Only TableName and ConnectionString are checked, and only for null or empty, so a
        ''' whitespace-only name gets through. Fields and FilterString go to the data layer
        ''' unchecked.
        ''' </summary>
        Public Function GetDataTable(Fields As List(Of String), TableName As String, FilterString As String, ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
            Dim tbl As DataTable = Nothing
            Try
                If Not String.IsNullOrEmpty(TableName) AndAlso Not String.IsNullOrEmpty(ConnectionString) Then
                    tbl = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.Functions.GetDataTable(Fields, TableName, FilterString, ConnectionString, ProgressValue, ProgressMaximum)
                Else
                    Throw New Exception("No se especifico SQL o conexion para obtener la tabla")
                End If
            Catch ex As Exception
                Console.WriteLine("Error getting datatable." & ex.Message)
                Throw ex
            End Try
            Return tbl
        End Function

        ''' <summary>
        ''' Removes every occurrence of each character in NotAllowedChars, one Replace call per
        ''' character. For example, "a-b_c" with "-_" becomes "abc". A null or empty NotAllowedChars
        ''' returns the source unchanged.
        ''' </summary>
        Public Function RemoveNotAllowedChars(stringSource As String, NotAllowedChars As String) As String
            Try
                If Not String.IsNullOrEmpty(NotAllowedChars) Then
                    For c = 0 To NotAllowedChars.Length - 1
                        Dim CharNotAllowed As Char = NotAllowedChars(c)
                        stringSource = Replace(stringSource, CharNotAllowed.ToString, String.Empty)
                    Next
                End If
                Return stringSource
            Catch ex As Exception
                Console.WriteLine("Error removing chars." & ex.Message)
                Throw ex
            End Try
        End Function

    End Module
End Namespace
