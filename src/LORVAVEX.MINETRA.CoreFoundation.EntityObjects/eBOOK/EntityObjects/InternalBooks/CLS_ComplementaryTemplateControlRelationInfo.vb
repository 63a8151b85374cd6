' Pairs a source book field with the target prompt it feeds.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ComplementaryTemplateControlRelationInfo

    Public Property BookSourceField As String
    Public Property TargetPrompt As String

    ''' <summary>
    ''' The only constructor, so both values must be supplied when creating one.
    ''' </summary>
    Public Sub New(ByVal pBookSourceField As String, ByVal pTargetPrompt As String)
        BookSourceField = pBookSourceField
        TargetPrompt = pTargetPrompt
    End Sub
End Class
End Namespace
