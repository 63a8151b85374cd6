' Holds one subset entry of an integrator configuration: its key and name plus a ConfigurationKey.
' FieldNames gives the string name for each property, with Id mapped to "NUM_DOC".
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_IntegratorSubset_Info
    Public Class FieldNames

        Public Const Id As String = "NUM_DOC"
        Public Const ConfigurationKey As String = "ConfigurationKey"
        Public Const SubsetKey As String = "SubsetKey"
        Public Const SubsetName As String = "SubsetName"

    End Class
    Public Property Id As Integer
    Public Property ConfigurationKey As String
    Public Property SubsetKey As String
    Public Property SubsetName As String
End Class
End Namespace
