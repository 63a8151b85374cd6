' Holds one book record as settable properties whose defaults make a new instance usable at once:
' strings start empty, the three dates start at today's date, both folio counters start at 1 and
' Status starts as Active. A nested enum lists the two statuses, and a nested class gives three
' property names as string constants.
Namespace eBook.EntityObjects
Public Class CLS_BookInfo

    Public Property Id As Int32
    Public Property Name As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property TemplateId As Int32
    Public Property CreateDate As Date = Today
    ''' <summary>
    ''' Today has no time part and is read when each instance is built, so objects created on
    ''' different days default to different dates.
    ''' </summary>
    Public Property CloseDate As Date = Today
    Public Property InitialFolio As Int32 = 1
    Public Property ActualFolio As Int32 = 1
    Public Property Status As eStatus = eStatus.Active
    Public Property LastUser As String = String.Empty
    Public Property LastModification As Date = Today
    Public Property Report1 As String = String.Empty
    Public Property Position As Int32
    Public Property isMonthlyBook As Boolean = False
    Public Property Report2 As String = String.Empty
    Public Property OptionalProcess As String = String.Empty
    Public Property OptionalParameters As String = String.Empty
    Public Property MandatoryProcess As String = String.Empty
    Public Property MandatoryParameters As String = String.Empty
    Public Property IsVirtualBook As Boolean = False
    Public Property IsWorkSpace As Boolean = False
    Public Property IsInternalBook As Boolean = False
    Public Property IsExcelBook As Boolean = False

    Public Property PartialName1 As String = String.Empty
    Public Property PartialName2 As String = String.Empty
    Public Property PartialName3 As String = String.Empty
    Public Property PartialName4 As String = String.Empty
    Public Property PartialName5 As String = String.Empty
    Public Property TaskList1 As Int32
    Public Property TaskList2 As Int32
    Public Property Folder As String = String.Empty
    Public Property HeaderTableName As String = String.Empty
    ''' <summary>
    ''' Unlike most strings here, DetailTableName, ModuleName and sobrenombre have no initializer
    ''' and stay Nothing until set.
    ''' </summary>
    Public Property DetailTableName As String
    Public Property IsForModule As Boolean
    Public Property ModuleName As String
    Public Property IdObjetoObligatorio As Int32

    Private m_projectId As String

    ''' <summary>
    ''' The value is stored as text but exposed as Int32: the setter keeps the value's decimal
    ''' string and the getter converts it back, so setting 42 reads back 42.
    ''' </summary>
    Public Property projectId As Int32
        Get
            Return CInt(m_projectId)
        End Get
        Set(ByVal value As Int32)
            m_projectId = CStr(value)
        End Set
    End Property

    Public Property sobrenombre As String
    Enum eStatus
        Active
        Inactive
    End Enum
    ''' <summary>
    ''' Each constant's value is spelled exactly like the name of the matching property.
    ''' </summary>
    Public Class FieldName
        Public Const IsForModule As String = "IsForModule"
        Public Const ModuleName As String = "ModuleName"
        Public Const IdObjetoObligatorio As String = "IdObjetoObligatorio"
    End Class

End Class
End Namespace
