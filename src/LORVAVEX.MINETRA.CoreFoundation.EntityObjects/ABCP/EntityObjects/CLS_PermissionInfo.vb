' Holds one permission entry. Description starts empty rather than Nothing, and FieldName pairs
' each property with its key.
Namespace ABCP.EntityObjects

	Public Class CLS_PermissionInfo
        Property Id As Integer
        Property Index As Integer
        Property Description As String = String.Empty
        Property SystemId As Integer

		Public Class FieldName
			Public Const Id = "ID"
			Public Const Index = "PERMISO"
			Public Const Description = "DESPERMIT"
			Public Const SystemId = "CVESIST"
		End Class
	End Class

End Namespace
