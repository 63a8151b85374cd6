' Holds one menu option record: the menu it belongs to, its item type, a file path with the file's
' bytes, date and size, descriptions, launch parameters, an icon, documentation link and audit
' fields. The nested FieldName class has column names for only some of these properties, and
' ItemType's column is listed under TypeId.
Namespace Estuder.EntityObjects
Public Class CLS_MenuOptionInfo
    Public Property Id As Integer
    Public Property MenuId As Integer
    Public Property ItemType As Integer
    Public Property FileFullPath As String = String.Empty
    Public Property ShortDescription As String = String.Empty
    Public Property LongDescription As String = String.Empty
    Public Property Parameters As String = String.Empty
    Public Property Icon As Byte()
    ''' <summary>
    ''' Date properties default to Today, which is the current date with no time part, taken when
    ''' the instance is created.
    ''' </summary>
    Public Property CreationDate As Date = Today
    Public Property ModificationDate As Date = Today
    Public Property CreationUser As String = String.Empty
    Public Property ModificationUser As String = String.Empty
    Public Property FileDate As Date = Today
    Public Property FileSize As Integer
    Public Property FileData As Byte()
    Public Property UrlDocumentation As String = String.Empty
    ''' <summary>
    ''' ProgramCode has no initializer, so it starts as Nothing, unlike the other strings, which
    ''' start empty.
    ''' </summary>
    Public Property ProgramCode As String
    Public Property Clave As String = String.Empty

    ''' <summary>
    ''' Maps properties to the column names used for storage, so callers can look up a column
    ''' without hard-coding the string.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const MenuId As String = "IdPadre01"
        Public Const TypeId As String = "Tipo01"
        Public Const ShortDescription As String = "DescCt01"
        Public Const LongDescription As String = "DescLg01"
        Public Const Parameters As String = "Param01"
        Public Const UrlDocumentation As String = "UrlDocumentation"
        Public Const FileFullPath As String = "archivo01"

        Public Const ProgramCode As String = "ProgramCode"
        Public Const Clave As String = "Clave01"
    End Class
End Class
End Namespace
