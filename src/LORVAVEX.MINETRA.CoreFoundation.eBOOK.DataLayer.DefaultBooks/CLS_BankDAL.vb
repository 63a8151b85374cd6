' Holds the eBank book's connection string, taken at construction from the global system
' connection string when one is set.
Imports LORVAVEX.EVRERA

Public Class CLS_BankDAL
    Public Const BookName As String = "eBank"
    Public Sub New()
        ' If the configuration or its system connection string is missing or empty,
        ' ConnectionString stays Nothing until assigned.
        If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
            ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End If
    End Sub
    Public Property ConnectionString As String
End Class
