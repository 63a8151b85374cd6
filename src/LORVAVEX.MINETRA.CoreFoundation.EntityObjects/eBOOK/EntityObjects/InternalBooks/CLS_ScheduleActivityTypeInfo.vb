' Holds one schedule activity type as an Id and Name, read from NUM_DOC and DescrTipo.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleActivityTypeInfo
	Public Class FieldName
		Public Const Id As String = "NUM_DOC"
		Public Const Name As String = "DescrTipo"

	End Class
	Public Property Id As Integer
	Public Property Name As String = String.Empty

End Class
End Namespace
