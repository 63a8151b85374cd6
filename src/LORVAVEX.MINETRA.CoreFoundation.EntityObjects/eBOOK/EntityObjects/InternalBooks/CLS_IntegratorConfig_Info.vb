' Describes one integrator configuration as a plain data object. Its properties hold the settings,
' and the nested FieldNames class gives the string name used for each one. Permissions lists the
' permission options together with a system code. Pages and Subsets hold the child page and subset
' objects from the sibling classes. The only logic is in RefreshDataTime, which keeps its value
' between 0 and 1440.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_IntegratorConfig_Info
    Public Class FieldNames

        ''' <summary>
        ''' Id is the one name that differs from its property: it maps to "NUM_DOC", as the Id
        ''' constant does in the page, subset and layout classes.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Key As String = "Key"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const ShowEmailButton As String = "ShowEmailButton"
        Public Const SummaryTypeNum As String = "SummaryTypeNum"
        Public Const UseSchedule As String = "UseSchedule"
        Public Const BookName As String = "BookName"
        Public Const ViewKey As String = "ViewKey"
        Public Const ScheduleKey As String = "ScheduleKey"
        Public Const AddProcessId As String = "AddProcessId"
        Public Const EditProcessId As String = "EditProcessId"
        Public Const DeleteProcessId As String = "DeleteProcessId"
        Public Const RefreshDataTime As String = "RefreshDataTime"
        Public Const AllowUsercustomization As String = "AllowUsercustomization"
    End Class
    Public Class Permissions
        ''' <summary>
        ''' Each member carries a Spanish display label through DescriptionAttribute, and the
        ''' underlying values run from 0 to 4 in declared order.
        ''' </summary>
        Public Enum ePermissions

            <ComponentModel.Description("Agregar")> AGREGAR
            <ComponentModel.Description("Editar")> EDITAR
            <ComponentModel.Description("Borrar")> BORRAR
            <ComponentModel.Description("Solo lectura")> SOLO_LECTURA
            <ComponentModel.Description("Exportar Excel")> EXPORTAR_EXCEL
        End Enum

        Public Const SystemCode As String = "INTEGRADOR"
        Public Const SystemName As String = "INTEGRADOR"
    End Class
    Public Property Id As Integer
    Public Property Key As String
    Public Property Name As String
    Public Property Description As String
    Public Property ShowEmailButton As Boolean
    Public Property SummaryTypeNum As Boolean
    Public Property UseSchedule As Boolean
    Public Property BookName As String
    Public Property ViewKey As String
    Public Property ScheduleKey As String
    Public Property AddProcessId As Integer
    Public Property EditProcessId As Integer
    Public Property DeleteProcessId As Integer
    Public Property AllowUsercustomization As Boolean
    ''' <summary>
    ''' Pages and Subsets have no initializer, so they are Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Pages As List(Of CLS_IntegratorPage_Info)
    Public Property Subsets As List(Of CLS_IntegratorSubset_Info)
    Private _refreshDataTime As Integer
    Public Property RefreshDataTime As Integer
        Get
            ' The value is clamped on both read and write, so setting 2000 reads back as 1440 and
            ' setting -5 reads back as 0.
            Return Math.Min(Math.Max(_refreshDataTime, 0), 1440)
        End Get
        Set(value As Integer)
            _refreshDataTime = Math.Min(Math.Max(value, 0), 1440)
        End Set
    End Property

End Class
End Namespace
