' Describes one parameter of a procedure: its name, description, field type, comparator, default
' value, help and environment-variable ids, mandatory and read-only flags and a FatherField value,
' with DataBaseFieldNames listing the stored field name for each.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ProgramParametersInfo
#Region "Declaraciones"
    Public Class DataBaseFieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const FieldType As String = "FieldType"
        Public Const Comparator As String = "Comparator"
        Public Const DefaultValue As String = "DefaultValue"
        Public Const ProcedureId As String = "ProcedureId"
        Public Const Type As String = "Type"
        Public Const EnvironmentVariable As String = "EnvironmentVariable"
        Public Const IdHelp As String = "IdHelp"
        Public Const Mandatory As String = "Mandatory"
        Public Const Read_Only As String = "ReadOnly"
        Public Const FatherField As String = "FatherField"
    End Class
#End Region

#Region "Propiedades"

    Public Property Id As Integer

    ''' <summary>
    ''' ProcedureId is an Integer, the same type as CLS_ProceduresDbInfo.Id.
    ''' </summary>
    Public Property ProcedureId As Integer

    Public Property Type As String

    Public Property Name As String

    Public Property Description As String

    Public Property FieldType As String

    Public Property Comparator As String

    Public Property DefaultValue As String

    Public Property EnvironmentVariable As Integer

    Public Property IdHelp As Integer

    Public Property Mandatory As Boolean

    ''' <summary>
    ''' ReadOnly is a reserved keyword in Visual Basic, hence the underscore in Read_Only; the
    ''' stored field name constant still reads "ReadOnly".
    ''' </summary>
    Public Property Read_Only As Boolean

    Public Property FatherField As String

#End Region
End Class
End Namespace
