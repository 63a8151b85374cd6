Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.BusinessLayer
    ''' <summary>
    ''' A book together with the template of its fields.
    ''' </summary>
    Public Class CLS_BookStructure

        Public Property Name As String
        Public Property Book As CLS_BookInfo
        Public Property Description As String
        Public Property Template As CLS_Template

        ''' <summary>
        ''' Takes the four values as given, with no checks. Template is a class, so this object
        ''' shares the caller's instance rather than holding a copy, and later changes to it show
        ''' here.
        ''' </summary>
        Public Sub New(Name As String, Book As CLS_BookInfo, Description As String, Template As CLS_Template)
            Me.Name = Name
            Me.Book = Book
            Me.Description = Description
            Me.Template = Template
        End Sub

    End Class
End Namespace
