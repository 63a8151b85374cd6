' Holds one project variable record, identified by program, section and variable name, with its
' value spread over typed slots (ClaveValue, TextoValue, NumeroValue, FechaValue, FileValue)
' beside a ValueType string. The nested DBFieldName constants give the column names that a data
' layer can use to read or write each property.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ProjectVariableInfo

	''' <summary>
	''' These are column names: Id maps to "Num_doc", and every other constant matches its property
	''' name exactly.
	''' </summary>
	Public Class DBFieldName
		Public Const Id As String = "Num_doc"
		Public Const ProgramName As String = "ProgramName"
		Public Const SectionName As String = "SectionName"
		Public Const VariableName As String = "VariableName"
		Public Const VariableType As String = "VariableType"
		Public Const ValueType As String = "ValueType" 'clave / numero / fecha / alfa
		Public Const ClaveValue As String = "ClaveValue"
		Public Const TextoValue As String = "TextoValue"
		Public Const NumeroValue As String = "NumeroValue"
		Public Const FechaValue As String = "FechaValue"
		Public Const FileValue As String = "FileValue"
	End Class
	''' <summary>
	''' This is the public backing field for FechaValue, and the accessors add no logic, so writing
	''' the field directly is the same as setting the property; unset, it holds Date.MinValue.
	''' </summary>
	Public m_FechaValue As Date
	''' <summary>
	''' This backing field has no initializer, so FileValue starts as Nothing rather than
	''' String.Empty like the other strings.
	''' </summary>
	Public m_FileValue As String
	Public Property Id As Integer
	Public Property ProgramName As String = String.Empty
	Public Property SectionName As String = String.Empty
	Public Property VariableName As String = String.Empty
	Public Property VariableType As String = String.Empty
	Public Property ValueType As String = String.Empty
	Public Property ClaveValue As String = String.Empty
	Public Property TextoValue As String = String.Empty
	Public Property NumeroValue As Double
	Public Property FechaValue As Date
		Get
			Return m_FechaValue
		End Get
		Set(value As Date)
			m_FechaValue = value
		End Set
	End Property
	Public Property FileValue As String
		Get
			Return m_FileValue
		End Get
		Set(value As String)
			m_FileValue = value
		End Set
	End Property


End Class

End Namespace
