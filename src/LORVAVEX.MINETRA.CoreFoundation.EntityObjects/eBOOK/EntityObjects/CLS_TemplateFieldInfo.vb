Imports System


Namespace eBook.EntityObjects
''' <summary>
''' Two instances are equal under the typed Equals when their FieldName values match, ignoring case.
''' </summary>
Public Class CLS_TemplateFieldInfo
    Implements IEquatable(Of CLS_TemplateFieldInfo)
    Implements Interfaces.iField

    ''' <summary>
    ''' Backing store for FieldType, written only by its setter, so it already holds trimmed
    ''' upper-case text.
    ''' </summary>
    Private mFieldType As String
    ''' <summary>
    ''' Length is exposed as Integer but stored here as a Short; reads widen it back, so the default
    ''' 50 comes back as 50.
    ''' </summary>
    Private mLength As Short
    ''' <summary>
    ''' Width uses the same Short storage, and its default of 112 fits that range.
    ''' </summary>
    Private mWidth As Short

    ''' <summary>
    ''' Text properties start empty rather than Nothing, and FieldType must be set here so its
    ''' getter can trim it. New fields default to a length of 50 and a width of 112.
    ''' </summary>
    Sub New()
        ' Each assignment below goes through the property, so FieldType, Length and Width pass
        ' through their normalizing or narrowing setters rather than writing the backing fields
        ' directly.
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

    Public Property Id As Integer Implements Interfaces.iField.Id
    Public Property Description As String Implements Interfaces.iField.Description
    ''' <summary>
    ''' SectionType is not set in New, so it starts as the Char default, ChrW(0).
    ''' </summary>
    Public Property SectionType As Char Implements Interfaces.iField.SectionType
    Public Property IsMandatory As Boolean Implements Interfaces.iField.IsMandatory
    Public Property HelpId As Integer Implements Interfaces.iField.HelpId
    ''' <summary>
    ''' HelpName, BindingBookName and LinkToBookName are not assigned in New, so unlike the other
    ''' text properties they start as Nothing.
    ''' </summary>
    Public Property HelpName As String Implements Interfaces.iField.HelpName
    Public Property ParentField As String Implements Interfaces.iField.ParentField
    Public Property FilterField As String Implements Interfaces.iField.FilterField
    Public Property BindingTable As Integer Implements Interfaces.iField.BindingTable
    Public Property BindingBookName As String Implements Interfaces.iField.BindingBookName
    Public Property BindingField As String Implements Interfaces.iField.BindingField
    Public Property IsKeyField As Boolean Implements Interfaces.iField.IsKeyField
    Public Property TemplateId As Integer Implements Interfaces.iField.TemplateId

    Public Property FieldType As String Implements Interfaces.iField.FieldType
        Get
            ' The setter has already normalized the value, so trimming and upper-casing again
            ' leaves it unchanged: " date " is stored as "DATE" and reads back as "DATE".
            Return mFieldType.Trim().ToUpper()
        End Get
        Set(ByVal value As String)
            ' FieldType is stored trimmed and in upper case, so " text " and "TEXT" read back the
            ' same. Assigning Nothing throws NullReferenceException.
            mFieldType = value.Trim().ToUpper()
        End Set
    End Property

    Public Property Hide As Boolean Implements Interfaces.iField.Hide
    Public Property ActualizaChecka As Boolean Implements Interfaces.iField.ActualizaChecka
    Public Property IsPassword As Boolean Implements Interfaces.iField.IsPassword
    Public Property PasswordTable As Integer Implements Interfaces.iField.PasswordTable

    Public Property Length As Integer Implements Interfaces.iField.Length
        Get
            Return mLength
        End Get
        Set(ByVal value As Integer)
            ' The value is kept as a Short, so anything outside -32768 to 32767 throws
            ' OverflowException.
            mLength = CShort(value)
        End Set
    End Property

    Public Property Validation As String Implements Interfaces.iField.Validation
    Public Property TabIndex As Integer Implements Interfaces.iField.TabIndex
    Public Property BaseField As Integer Implements Interfaces.iField.BaseField
    Public Property WebService As String Implements Interfaces.iField.WebService
    Public Property Unique As Boolean Implements Interfaces.iField.Unique
    Public Property Multiple As Boolean Implements Interfaces.iField.Multiple
    Public Property Formula As String Implements Interfaces.iField.Formula
    Public Property Letter As String Implements Interfaces.iField.Letter
    Public Property CalculationOrder As Integer Implements Interfaces.iField.CalculationOrder
    Public Property [ReadOnly] As Boolean Implements Interfaces.iField.[ReadOnly]
    Public Property Definitive As Boolean Implements Interfaces.iField.Definitive
    ''' <summary>
    ''' FieldName is the only property the typed Equals compares, so two fields with different Id or
    ''' TemplateId but the names "Amount" and "amount" are equal.
    ''' </summary>
    Public Property FieldName As String Implements Interfaces.iField.FieldName
    Public Property Documentation As String Implements Interfaces.iField.Documentation
    Public Property SpecialValidation As String Implements Interfaces.iField.SpecialValidation
    Public Property SpecialFunction As String Implements Interfaces.iField.SpecialFunction
    Public Property AutomaticSpecialFunction As Boolean Implements Interfaces.iField.AutomaticSpecialFunction
    Public Property LinkToBook As Integer Implements Interfaces.iField.LinkToBook
    Public Property UseColor As Boolean Implements Interfaces.iField.UseColor
    Public Property LinkToBookName As String Implements Interfaces.iField.LinkToBookName
    Public Property View As Integer Implements Interfaces.iField.View
    Public Property DefaultValue As String Implements Interfaces.iField.DefaultValue
    Public Property HourType As Boolean Implements Interfaces.iField.HourType
    Public Property PageIndex As Integer Implements Interfaces.iField.PageIndex
    Public Property Coord_X As Integer Implements Interfaces.iField.Coord_X
    Public Property Coord_Y As Integer Implements Interfaces.iField.Coord_Y

    Public Property Width As Integer Implements Interfaces.iField.Width
        Get
            Return mWidth
        End Get
        Set(ByVal value As Integer)
            ' Width is kept as a Short, so anything outside -32768 to 32767 throws
            ' OverflowException.
            mWidth = CShort(value)
        End Set
    End Property

    Public Property IsTotalizable As Boolean Implements Interfaces.iField.IsTotalizable
    Public Property MultiLine As Boolean Implements Interfaces.iField.MultiLine
    Public Property IsEmail As Boolean Implements Interfaces.iField.IsEmail
    ''' <summary>
    ''' EnvironmentVariable is not set in New, so it starts at the enum's zero value.
    ''' </summary>
    Public Property EnvironmentVariable As LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects.CLS_EnvironmentVariables.eVariable Implements Interfaces.iField.EnvironmentVariable
    Public Property DisplayFormat As String Implements Interfaces.iField.DisplayFormat
    ''' <summary>
    ''' FunctionInParameters and FunctionOutParameters do not implement iField members, so code that
    ''' holds the object only through that interface cannot reach them.
    ''' </summary>
    Public Property FunctionInParameters As String
    Public Property FunctionOutParameters As String


    ''' <summary>
    ''' Because the class implements IEquatable, EqualityComparer(Of CLS_TemplateFieldInfo).Default
    ''' calls this method, so List(Of T).Contains and IndexOf match fields by name alone.
    ''' </summary>
    Public Shadows Function Equals(ByVal other As CLS_TemplateFieldInfo) As Boolean Implements IEquatable(Of CLS_TemplateFieldInfo).Equals
        ' A Nothing argument gives False. When only one FieldName is Nothing, the final
        ' String.Compare orders Nothing before every string, so a Nothing name and an empty name
        ' are not equal.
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
