' Holds one attached file as its raw bytes with name, size and content type; strings default to
' empty, AttachDate to today and FileData to Nothing.
Namespace eBook.EntityObjects
Public Class CLS_FileAttachInfo

    Public Property Id As Integer
    Public Property FileName As String = String.Empty
    Public Property FileData As Byte()
    Public Property FileSize As Int32
    Public Property AttachDate As Date = Today
    Public Property ContentType As String = String.Empty
    Public Property ProgramSec As String = String.Empty
    Public Property IdSec As Int32

End Class
End Namespace
