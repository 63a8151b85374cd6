' Holds one menu option as settable properties, with FieldName giving the stored field name for
' each property that has one.
Namespace Estuder.EntityObjects
    Public Class CLS_MenuInfo
        ''' <summary>
        ''' Every stored name except Id ends in "00", and IsShortcut, Permit and SystemId have no
        ''' constant here.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const ParentId As String = "IdPadre00"
            Public Const Code As String = "Claves00"
            Public Const OptionName As String = "Opcion00"
            Public Const OptionDescription As String = "Descri00"
            Public Const IsActive As String = "Activa00"
            Public Const ProgramCode As String = "ProgramCode00"
            Public Const UniqueName As String = "UniqueName00"
        End Class

        Public Property Id As Int32
        Public Property ParentId As Int32
        Public Property Code As String = String.Empty
        Public Property OptionName As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property IsActive As Boolean
        Public Property IsShortcut As Boolean
        Public Property Permit As Integer
        Public Property SystemId As Integer
        ''' <summary>
        ''' ProgramCode starts as Nothing, unlike the other strings, which start as String.Empty.
        ''' </summary>
        Public Property ProgramCode As String
        Public Property UniqueName As String = String.Empty
    End Class
End Namespace
