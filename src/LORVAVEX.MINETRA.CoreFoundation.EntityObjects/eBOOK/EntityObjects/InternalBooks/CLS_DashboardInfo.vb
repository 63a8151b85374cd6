' Holds one dashboard definition: its name, description, XML content and XML name, its type, a
' reload interval and an update flag. FieldName maps each property to its column, with Id read
' from "num_doc".
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_DashboardInfo

    Public Enum eDashboardType
        DashboardsDeUsuario = 0
        DashboardsDeLosModulos = 1
        DashboardsInternos = 2
    End Enum

#Region "Field names collection"
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const Name As String = "name"
        Public Const Description As String = "description"
        Public Const XMLContent As String = "XMLContent"
        Public Const XMLName As String = "XMLName"
        Public Const UpdateByChk As String = "UpdateByChk"
        Public Const DashboardType As String = "DashboardType"
        Public Const ReloadInterval As String = "ReloadInterval"
    End Class
#End Region

    Public Property Id As Integer
    ''' <summary>
    ''' The text properties start as String.Empty, not Nothing, so they can be read or concatenated
    ''' before they are assigned.
    ''' </summary>
    Public Property Name As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property XMLContent As String = String.Empty
    Public Property XMLName As String = String.Empty
    ''' <summary>
    ''' Defaults to True, while DashboardType defaults to DashboardsDeUsuario (0).
    ''' </summary>
    Public Property UpdateByChk As Boolean = True
    Public Property DashboardType As eDashboardType
    ''' <summary>
    ''' Defaults to 0 when unset.
    ''' </summary>
    Public Property ReloadInterval As Integer

End Class
End Namespace
