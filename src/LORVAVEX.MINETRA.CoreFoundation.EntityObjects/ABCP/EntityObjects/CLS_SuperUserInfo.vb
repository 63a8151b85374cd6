' Holds one user record with login data and an allowed day and hour range. FieldName pairs most
' properties with their keys, and MemberOf lists the user's group links.
Namespace ABCP.EntityObjects

	Public Class CLS_SuperUserInfo
		Public Class FieldName
			Public Const Id As String = "CVE_ENC"
			Public Const Initials = "INICPW"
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
			Public Const UseEmail As String = "USAR_EMAIL"
			Public Const Telefono As String = "TELEFONO"
		End Class

		Property Id As Integer
		Property Initials As String = String.Empty
		Property Name As String = String.Empty
		Property Login As String = String.Empty
		Property Password As String = String.Empty
		Property PositionId As Integer
		Property Level As Integer
		''' <summary>
		''' The defaults span days 1 through 31 and times 00:00:00 through 23:59:59 on the same
		''' calendar date. A new instance therefore starts with the widest range these fields can
		''' hold.
		''' </summary>
		Property InitialDay As Short = 1
		Property FinalDay As Short = 31
		Property InitialHour As Date = New Date(2010, 1, 1, 0, 0, 0)
		Property FinalHour As Date = New Date(2010, 1, 1, 23, 59, 59)
		Property Days As String = String.Empty
		Property Email As String = String.Empty
		Property Code As String = String.Empty
		Property ChiefId As Integer
		''' <summary>
		''' Keyed by UseEmail, even though the names differ.
		''' </summary>
		Property UseMail As Boolean
		''' <summary>
		''' Has no initializer, so MemberOf is Nothing until a list is assigned.
		''' </summary>
		Property MemberOf As List(Of CLS_RelGroupUserInfo)
		Property Telefono As String
	End Class

End Namespace
