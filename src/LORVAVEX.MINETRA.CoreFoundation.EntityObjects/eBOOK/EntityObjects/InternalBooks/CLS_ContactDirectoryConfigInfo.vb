' Holds one contact directory configuration: code, name, description, owning book and whether it
' is public. FieldName maps each property to its column.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ContactDirectoryConfigInfo

#Region "Field names collection"
    Public Class FieldName
        ''' <summary>
        ''' Id reads the "NUM_DOC" column, unlike the other constants, which repeat the property
        ''' name.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Code"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const BookId As String = "BookId"
        Public Const IsPublic As String = "IsPublic"
    End Class
#End Region

    Public Property Id As Integer
    Public Property Code As String
    Public Property Name As String
    Public Property Description As String
    Public Property BookId As Integer
    Public Property IsPublic As Boolean

End Class
End Namespace
