' Defines one validation rule for an eLayout field configuration, linked through
' eLayoutFieldConfigId. The rule has a risk level, an alert message, a comparator type and value,
' and regular expression text.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutFieldValidation_Info

    Public Property Id As Integer
    Public Property eLayoutFieldConfigId As Integer
    ''' <summary>
    ''' LevelRisk is a Double, so it can carry fractional risk levels.
    ''' </summary>
    Public Property LevelRisk As Double
    Public Property MessageAlert As String
    Public Property ComparatorType As Integer
    Public Property ComparatorValue As String
    Public Property Regex As String

    Public Class FieldNames
        Public Const Id = "NUM_DOC"
        Public Const eLayoutFieldConfigId = "eLayoutFieldConfigId"
        Public Const LevelRisk = "LevelRisk"
        Public Const MessageAlert = "MessageAlert"
        Public Const ComparatorType = "ComparatorType"
        Public Const ComparatorValue = "ComparatorValue"
        Public Const Regex = "Regex"
    End Class

End Class
End Namespace
