' Links an eLayout configuration to a book by id and book name; FieldNames gives the columns, with
' Id coming from NUM_DOC.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutBookConfig_Info

    Public Property Id As Integer
    Public Property eLayoutConfigId As Integer
    Public Property BookId As Integer
    Public Property BookName As String

    Public Class FieldNames
        Public Const Id = "NUM_DOC"
        Public Const eLayoutConfigId = "eLayoutConfigId"
        Public Const BookId = "BookId"
        Public Const BookName = "BookName"
    End Class

End Class
End Namespace
