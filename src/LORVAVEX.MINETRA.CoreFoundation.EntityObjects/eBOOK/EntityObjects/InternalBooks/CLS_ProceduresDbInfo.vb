' Describes a stored procedure entry: code, name, description, procedure name, whether it runs
' interactively and a confirmation message, with DataBaseFieldNames giving the stored field name
' for each.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ProceduresDbInfo
#Region "Declaraciones"
    Public Class DataBaseFieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Code"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const StoredProcedure As String = "StoredProcedure"
        Public Const InteractiveMode As String = "InteractiveMode"
        Public Const ConfirmationMessage As String = "ConfirmationMessage"
    End Class
#End Region

#Region "Propiedades"
    Public Property Id As Integer

    ''' <summary>
    ''' Unlike the policy classes, these String properties have no initializer, so they stay Nothing
    ''' until assigned.
    ''' </summary>
    Public Property Code As String

    Public Property Name As String

    Public Property Description As String

    Public Property StoredProcedure As String

    Public Property InteractiveMode As Boolean

    Public Property ConfirmationMenssage As String

#End Region
End Class
End Namespace
