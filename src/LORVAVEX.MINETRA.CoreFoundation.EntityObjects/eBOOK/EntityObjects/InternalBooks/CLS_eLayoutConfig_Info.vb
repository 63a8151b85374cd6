' Describes one eLayout file format: its extension, how fields are split, the line ending and the
' decimal separator. FieldNames maps each property to its column.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutConfig_Info

#Region "Properties"

    Public Property Id As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property FileExtention As String
    Public Property SeparationType As Integer
    Public Property Separator As String
    Public Property EndLine As String
    Public Property DecimalSeparator As String

#End Region

    Public Class FieldNames
        Public Const Id = "NUM_DOC"
        Public Const Name = "Name"
        Public Const Description = "Description"
        Public Const FileExtention = "FileExtention"
        Public Const SeparationType = "SeparationType"
        Public Const Separator = "Separator"
        Public Const EndLine = "EndLine"
        Public Const DecimalSeparator = "DecimalSeparator"
    End Class

    ''' <summary>
    ''' Separador has the value 0 and Longitud 1; these are the values an Integer SeparationType can
    ''' be compared with after a cast.
    ''' </summary>
    Public Enum SeparationTypes
        Separador
        Longitud
    End Enum

End Class
End Namespace
