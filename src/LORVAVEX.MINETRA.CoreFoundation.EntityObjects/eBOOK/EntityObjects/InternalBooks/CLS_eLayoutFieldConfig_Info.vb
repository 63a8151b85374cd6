' Configures one field within an eLayout book configuration, which eLayoutBookConfigId points to.
' It holds the field's name, its ValueIndex and ValueLenght values and whether it is mandatory,
' and FieldNames gives the columns.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_eLayoutFieldConfig_Info

    Public Property Id As Integer
    Public Property eLayoutBookConfigId As Integer
    Public Property FieldName As String
    Public Property ValueIndex As Integer
    Public Property ValueLenght As Integer
    Public Property IsMandatory As Boolean

    Public Class FieldNames
        Public Const Id = "NUM_DOC"
        Public Const eLayoutBookConfigId = "eLayoutBookConfigId"
        Public Const FieldName = "FieldName"
        Public Const ValueIndex = "ValueIndex"
        Public Const ValueLenght = "ValueLenght"
        Public Const IsMandatory = "IsMandatory"
    End Class

End Class
End Namespace
