Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer
    ''' <summary>
    ''' Document numbers of a book's header table, read through [GLOBAL].CONFIG.SystemConnectionString.
    ''' </summary>
    Public Class CLS_Book

        ''' <summary>
        ''' The highest document number (NUM_DOC) in the book's header table, 0 when it has no documents.
        ''' </summary>
        Public Shared Function GetLastAssignedDocumentNumber(BookId As Integer) As Integer
            ' MAX over an empty table gives DBNull, which becomes 0. The table name comes from
            ' HeaderTable, already escaped for the brackets around it.
            Dim result As Object = SqlHelper.ExecuteScalar(String.Format("SELECT MAX(NUM_DOC) FROM [{0}]", HeaderTable(BookId)), [GLOBAL].CONFIG.SystemConnectionString)
            If result Is Nothing OrElse IsDBNull(result) Then Return 0
            Return CInt(result)
        End Function

        ''' <summary>
        ''' Resolves the name to the active book's Id. An unknown or inactive name gives 0, which
        ''' HeaderTable then rejects unless a book with Id 0 exists.
        ''' </summary>
        Public Shared Function GetLastAssignedDocumentNumber(BookName As String) As Integer
            Return GetLastAssignedDocumentNumber(New CLS_Conf_Bloq([GLOBAL].CONFIG.SystemConnectionString).GetBookId(BookName))
        End Function

        Public Shared Function DocumentExistsInBook(BookId As Integer, DocumentId As Integer) As Boolean
            Return CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM [{0}] WHERE NUM_DOC = @NumDoc", HeaderTable(BookId)),
                                                [GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@NumDoc", DocumentId))) > 0
        End Function

        Private Shared Function HeaderTable(BookId As Integer) As String
            Dim book = New CLS_Conf_Bloq([GLOBAL].CONFIG.SystemConnectionString).GetBook(BookId)
            ' Throws for an unknown Id. The public methods here all reach this check, so they fail
            ' instead of querying some other table.
            If book Is Nothing Then Throw New Exception(String.Format("No existe el libro {0}", BookId))
            ' Doubling each ] keeps the name whole inside the [ ] the callers wrap it in. For
            ' example, a]b becomes [a]]b].
            Return CLS_MAESTRA.HeaderTable(book).Replace("]", "]]")
        End Function

    End Class
End Namespace
