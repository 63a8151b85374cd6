' Holds one user's record as plain properties with no behavior, and a nested FieldName class
' giving the stored name for each property. Strings start empty, and the access window defaults to
' day numbers 1 to 31 and times 00:00:00 to 23:59:59. MemberOf links the user to group relation
' records.
Namespace ABCP.EntityObjects
Public Class CLS_UserInfo
    Public Property Id As Integer
    Public Property Initials As String = String.Empty
    Public Property Name As String = String.Empty
    Public Property Login As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property PositionId As Integer
    Public Property Level As Integer
    ''' <summary>
    ''' Days 1 to 31 together cover every possible day of a month, so a new user is not limited by
    ''' day number unless these are changed.
    ''' </summary>
    Public Property InitialDay As Short = 1
    Public Property FinalDay As Short = 31
    ''' <summary>
    ''' Both hour defaults share the same date and differ only in time of day, so together they span
    ''' the whole day.
    ''' </summary>
    Public Property InitialHour As Date = #1/1/2010#
    Public Property FinalHour As Date = #1/1/2010 11:59:59 PM#
    Public Property Days As String = String.Empty
    Public Property Email As String = String.Empty
    Public Property Code As String = String.Empty
    Public Property ChiefId As Integer
    Public Property UseMail As Boolean
    ''' <summary>
    ''' MemberOf has no initializer, so it is Nothing until assigned, and FieldName has no constant
    ''' for it.
    ''' </summary>
    Public Property MemberOf As List(Of CLS_RelGroupUserInfo)

    Public Class FieldName

        Public Const Id As String = "Id"

        Public Const Initials As String = "INICPW"

        Public Const Name As String = "NOMBREPW"

        Public Const Login As String = "LOGIN"

        Public Const Password As String = "PASET"

        Public Const PositionId As String = "PUESTO"

        Public Const Level As String = "NIVEL"

        Public Const InitialDay As String = "DIAINI"

        Public Const FinalDay As String = "DIAFIN"

        Public Const InitialHour As String = "HORAINI"

        Public Const FinalHour As String = "HORAFIN"

        Public Const Days As String = "DIAS"

        Public Const Email As String = "EMAIL"

        Public Const Code As String = "CODIGO"

        Public Const ChiefId As String = "IDJEFE"

        ''' <summary>
        ''' This constant is named UseEmail while the property it pairs with is UseMail.
        ''' </summary>
        Public Const UseEmail As String = "USAR_EMAIL"

    End Class

End Class
End Namespace
