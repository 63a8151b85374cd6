' Holds one system record. Id starts at -1 rather than 0, so an unset instance differs from Id 0.
Namespace ABCP.EntityObjects

	Public Class CLS_SystemInfo
        Property Id As Integer = -1
        Property Code As String
		Property Description As String
		Property WorkingPath As String

		Public Class FieldName
			Public Const Id = "ID"
			Public Const Code = "CVESIS99"
			Public Const Description = "DESSIS99"
			Public Const WorkingPath = "DIRTRA99"
		End Class

	End Class

End Namespace
