Namespace eBOOK.BusinessLayer.DefaultBooks
    ''' <summary>
    ''' Base of the classes that create the default helps of one book; CLS_Book.VerifyDefaultBookHelps runs the
    ''' CreateDefaultHelps of each direct subclass in this assembly whose GetName is the book's name.
    ''' </summary>
    Public MustInherit Class CLS_BaseDefaultBook

        Public MustOverride Function GetName() As String

        Public MustOverride Sub CreateDefaultHelps()

    End Class
End Namespace
