Imports System


Namespace eBook.EntityObjects
''' <summary>
''' Two instances are equal under the typed Equals when their FieldName values match, ignoring case.
''' </summary>
Public Class CLS_TemplateFieldInfo
    Implements IEquatable(Of CLS_TemplateFieldInfo)
    Implements Interfaces.iField

    Private mFieldType As String
    Private mLength As Short
    Private mWidth As Short

    ''' <summary>
    ''' Text properties start empty rather than Nothing, and FieldType must be set here so its
    ''' getter can trim it. New fields default to a length of 50 and a width of 112.
    ''' </summary>
    Sub New()
        Description = String.Empty
        ParentField = String.Empty
        FilterField = String.Empty
        BindingField = String.Empty
        FieldType = String.Empty
        Length = 50
        Validation = String.Empty
        WebService = String.Empty
        Formula = String.Empty
        Letter = String.Empty
        FieldName = String.Empty
        Documentation = String.Empty
        SpecialValidation = String.Empty
        SpecialFunction = String.Empty
        DefaultValue = String.Empty
        Width = 112
        DisplayFormat = String.Empty
        FunctionInParameters = String.Empty
        FunctionOutParameters = String.Empty
    End Sub

    Public Property Id As Integer
    Public Property Description As String
    Public Property SectionType As Char
    Public Property IsMandatory As Boolean
    Public Property HelpId As Integer
    Public Property HelpName As String
    Public Property ParentField As String
    Public Property FilterField As String
    Public Property BindingTable As Integer
    Public Property BindingBookName As String
    Public Property BindingField As String
    Public Property IsKeyField As Boolean
    Public Property TemplateId As Integer

    Public Property FieldType As String
        Get
            Return mFieldType.Trim().ToUpper()
        End Get
        Set(ByVal value As String)
            ' FieldType is stored trimmed and in upper case, so " text " and "TEXT" read back the
            ' same. Assigning Nothing throws NullReferenceException.
            mFieldType = value.Trim().ToUpper()
        End Set
    End Property

    Public Property Hide As Boolean
    Public Property ActualizaChecka As Boolean
    Public Property IsPassword As Boolean
    Public Property PasswordTable As Integer

    Public Property Length As Integer
        Get
            Return mLength
        End Get
        Set(ByVal value As Integer)
            ' The value is kept as a Short, so anything outside -32768 to 32767 throws
            ' OverflowException.
            mLength = CShort(value)
        End Set
    End Property

    Public Property Validation As String
    Public Property TabIndex As Integer
    Public Property BaseField As Integer
    Public Property WebService As String
    Public Property Unique As Boolean
    Public Property Multiple As Boolean
    Public Property Formula As String
    Public Property Letter As String
    Public Property CalculationOrder As Integer
    Public Property [ReadOnly] As Boolean
    Public Property Definitive As Boolean
    Public Property FieldName As String
    Public Property Documentation As String
    Public Property SpecialValidation As String
    Public Property SpecialFunction As String
    Public Property AutomaticSpecialFunction As Boolean
    Public Property LinkToBook As Integer
    Public Property UseColor As Boolean
    Public Property LinkToBookName As String
    Public Property View As Integer
    Public Property DefaultValue As String
    Public Property HourType As Boolean
    Public Property PageIndex As Integer
    Public Property Coord_X As Integer
    Public Property Coord_Y As Integer

    Public Property Width As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal value As Integer)
            ' Width is kept as a Short, so anything outside -32768 to 32767 throws
            ' OverflowException.
            mWidth = CShort(value)
        End Set
    End Property

    Public Property IsTotalizable As Boolean
    Public Property MultiLine As Boolean
    Public Property IsEmail As Boolean
    Public Property EnvironmentVariable As LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables.eVariable
    Public Property DisplayFormat As String
    Public Property FunctionInParameters As String
    Public Property FunctionOutParameters As String


    Public Shadows Function Equals(ByVal other As CLS_TemplateFieldInfo) As Boolean Implements IEquatable(Of CLS_TemplateFieldInfo).Equals
        If other Is Nothing Then
            Return False
        End If

        ' This catches the same string instance, and also two Nothing names.
        If (Object.ReferenceEquals(Me.FieldName, other.FieldName)) Then
            Return True

        ElseIf (Me Is Nothing OrElse other Is Nothing) Then
            Return False
        Else
            ' The comparison ignores case under the current culture, so "Total" and "TOTAL" are
            ' equal.
            Return [String].Compare(Me.FieldName, other.FieldName, True) = 0
        End If

    End Function

End Class
End Namespace
