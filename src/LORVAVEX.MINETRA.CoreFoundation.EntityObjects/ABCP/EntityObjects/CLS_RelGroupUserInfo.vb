' Links one user to one group, with a status and a creation stamp. FieldName covers only the first
' six properties.
Namespace ABCP.EntityObjects

	Public Class CLS_RelGroupUserInfo
		Public Enum eStatus
			Active
			Inactive
		End Enum

		Public Class FieldName
			Public Const Id = "Id"
			Public Const GroupId = "Group_Id"
			Public Const UserId = "User_Id"
			Public Const Status = "Status"
			Public Const CreateDate = "Create_Date"
			Public Const CreateUser = "Create_User"
		End Class

		Property Id As Long
		Property GroupId As Integer
		Property UserId As Integer
		''' <summary>
		''' Defaults to Active, the zero value.
		''' </summary>
		Property Status As eStatus
		Property CreateDate As Date
		Property CreateUser As Integer
		''' <summary>
		''' ClaveGroup and Iniciales have no FieldName key.
		''' </summary>
		Property ClaveGroup As String
		Property Iniciales As String
	End Class

End Namespace
