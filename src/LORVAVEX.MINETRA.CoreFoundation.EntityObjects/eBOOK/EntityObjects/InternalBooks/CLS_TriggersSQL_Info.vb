' Carries one stored SQL trigger record, including its script text and the book name it applies
' to. FieldNames lists the column names used to map a row onto these properties.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TriggersSQL_Info

    Public Property Id As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property Code As String
    Public Property TriggerScript As String
    Public Property BookNameTrigger As String
    ''' <summary>
    ''' The insert, update and delete flags are Integers, not Booleans, so they hold whatever number
    ''' their column supplies.
    ''' </summary>
    Public Property IsTriggerInserted As Integer
    Public Property IsTriggerUpdated As Integer
    Public Property IsTriggerDeleted As Integer

    Public Class FieldNames
        Public Const Id = "num_Doc"
        Public Const Name = "Name"
        Public Const Description = "Description"
        Public Const Code = "Code"
        Public Const TriggerScript = "TriggerScript"
        Public Const BookNameTrigger = "BookNameTrigger"
        Public Const IsTriggerInserted = "IsTriggerInserted"
        Public Const IsTriggerUpdated = "IsTriggerUpdated"
        Public Const IsTriggerDeleted = "IsTriggerDeleted"
    End Class

End Class
End Namespace
