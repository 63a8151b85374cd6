' Holds one field definition for a policy configuration: its name, type, section and flags marking
' it as a group, charge, credit or IdCaptura field, with DBFieldName pairing each property with
' its stored field name.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_PolicyFieldConfigInfo
    Public Sub New()

    End Sub

#Region "Propiedades"
    Public Class DBFieldName
        Public Const Id As String = "Num_doc"
        Public Const ConfigurationId As String = "IdCaptura"
        Public Const FieldName As String = "NombreCampo"
        Public Const FieldType As String = "TipoCampo"
        Public Const SectionType As String = "Seccion"
        Public Const IsGroupField As String = "IsGrupo"
        Public Const IsChargeField As String = "IsCargo"
        Public Const IsCreditField As String = "IsAbono"
        Public Const IsIdCaptura As String = "IsIdCaptura"

    End Class

    Public Property Id As Integer

    Public Property ConfigurationId As Integer

    Public Property FieldName As String = String.Empty

    Public Property FieldType As String = String.Empty

    Public Property SectionType As String = String.Empty

    ''' <summary>
    ''' The four flags are independent Booleans defaulting to False; nothing in this class keeps
    ''' them mutually exclusive.
    ''' </summary>
    Public Property IsGroup As Boolean

    Public Property IsCharge As Boolean

    Public Property IsCredit As Boolean

    Public Property IsIdCaptura As Boolean

#End Region

End Class
End Namespace
