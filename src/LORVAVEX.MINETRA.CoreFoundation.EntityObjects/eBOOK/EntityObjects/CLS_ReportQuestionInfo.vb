' Holds one filter question tied to a report through ReportId: its prompt text, data type, table
' and field, comparison operator, default value and flags for read-only, required and multiple
' help. The nested FieldsNames class pairs these properties with field-name strings.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System

Namespace eBook.EntityObjects
Public Class CLS_ReportQuestionInfo
#Region "Miembros y Propiedades"
    Public Property Id As Integer
    Public Property FilterName As String
    Public Property FilterPrompt As String
    Public Property FieldType As String
    Public Property FieldTable As String
    Public Property FieldName As String
    Public Property CompareOperator As String
    Public Property DefaultValue As String
    Public Property ReportId As Integer
    Public Property HelpId As Integer
    Public Property EnvironmentVariable As Integer
    Public Property SoloLectura As Boolean
    Public Property Obligatorio As Boolean
    ''' <summary>
    ''' FiltroPadre is the only property with an initializer, so every other string starts as
    ''' Nothing and every Boolean flag starts False.
    ''' </summary>
    Public Property FiltroPadre As String = String.Empty
    Public Property AyudaMultiple As Boolean
#End Region
    ''' <summary>
    ''' Some constant names differ from their properties: Description pairs with FilterPrompt,
    ''' [Operator] with CompareOperator and EnviromentVariable with EnvironmentVariable, and
    ''' FilterNAme differs in case from FilterName.
    ''' </summary>
    Public Class FieldsNames
        Public Const Id As String = "ID"
        Public Const FilterNAme As String = "VARIABLE"
        Public Const Description As String = "DESCRIPCION"
        Public Const FieldType As String = "TIPO_DATO"
        Public Const FieldTable As String = "TABLADATO"
        Public Const FieldName As String = "CAMPO"
        ''' <summary>
        ''' The brackets escape Operator, a Visual Basic keyword, so it can serve as the constant's
        ''' name.
        ''' </summary>
        Public Const [Operator] As String = "COMPARATIVO"
        Public Const DefaultValue As String = "DEFVALUE"
        Public Const ReportId As String = "ID_CONF"
        Public Const HelpId As String = "HELPID"
        Public Const EnviromentVariable As String = "ENVIRONMENTVARIABLE"
        Public Const Obligatorio As String = "Obligatorio"
        Public Const SoloLectura As String = "SoloLectura"
        Public Const FiltroPadre As String = "FiltroPadre"
        Public Const AyudaMultiple As String = "AyudaMultiple"
    End Class
End Class
End Namespace
