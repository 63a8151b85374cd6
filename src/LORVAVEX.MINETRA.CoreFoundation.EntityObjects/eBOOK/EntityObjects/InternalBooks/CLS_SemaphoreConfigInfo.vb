' Holds one configuration record as seventeen public properties, each backed by a private field
' that the getter returns and the setter overwrites with no check or conversion. Besides an id,
' code, name and description, it keeps a workspace id, a schedule id, a principal report id and a
' UsarAgenda flag. For each of green, yellow and red it also keeps a filter id, a report id and a
' description. The nested FieldName class pairs every property with a column name string of the
' same member name.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_SemaphoreConfigInfo

    ''' <summary>
    ''' Sets nothing itself, so a fresh instance has every Integer property at 0, every String
    ''' property at Nothing and UsarAgenda at False until the caller assigns them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Like every property here, Id returns exactly what was last set. Because 0 is both the
    ''' default and a value a caller could assign, the property alone cannot tell an unset Id from
    ''' an Id of 0.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal Value As Integer)
            _Id = Value
        End Set
    End Property
    Private _Id As Integer

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal Value As String)
            _Code = Value
        End Set
    End Property
    Private _Code As String

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    Private _Name As String

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property
    Private _Description As String

    Public Property WorkspaceId() As Integer
        Get
            Return _WorkspaceId
        End Get
        Set(ByVal Value As Integer)
            _WorkspaceId = Value
        End Set
    End Property
    Private _WorkspaceId As Integer

    Public Property ScheduleId() As Integer
        Get
            Return _ScheduleId
        End Get
        Set(ByVal Value As Integer)
            _ScheduleId = Value
        End Set
    End Property
    Private _ScheduleId As Integer

    ''' <summary>
    ''' GreenFilterId, YellowFilterId and RedFilterId go with ReportGreenId, ReportYellowId and
    ''' ReportRedId and with DescriptionGreen, DescriptionYellow and DescriptionRed below. Each
    ''' colour has one value of each kind, and nothing here enforces that they are set together.
    ''' </summary>
    Public Property GreenFilterId() As Integer
        Get
            Return _GreenFilterId
        End Get
        Set(ByVal Value As Integer)
            _GreenFilterId = Value
        End Set
    End Property
    Private _GreenFilterId As Integer

    Public Property YellowFilterId() As Integer
        Get
            Return _YellowFilterId
        End Get
        Set(ByVal Value As Integer)
            _YellowFilterId = Value
        End Set
    End Property
    Private _YellowFilterId As Integer

    Public Property RedFilterId() As Integer
        Get
            Return _RedFilterId
        End Get
        Set(ByVal Value As Integer)
            _RedFilterId = Value
        End Set
    End Property
    Private _RedFilterId As Integer

    Public Property ReportGreenId() As Integer
        Get
            Return _ReportGreenId
        End Get
        Set(ByVal Value As Integer)
            _ReportGreenId = Value
        End Set
    End Property
    Private _ReportGreenId As Integer

    Public Property ReportYellowId() As Integer
        Get
            Return _ReportYellowId
        End Get
        Set(ByVal Value As Integer)
            _ReportYellowId = Value
        End Set
    End Property
    Private _ReportYellowId As Integer

    Public Property ReportRedId() As Integer
        Get
            Return _ReportRedId
        End Get
        Set(ByVal Value As Integer)
            _ReportRedId = Value
        End Set
    End Property
    Private _ReportRedId As Integer

    ''' <summary>
    ''' Stands apart from the three per-colour report ids and is not tied to any one colour.
    ''' </summary>
    Public Property PrincipalReportId() As Integer
        Get
            Return _PrincipalReportId
        End Get
        Set(ByVal Value As Integer)
            _PrincipalReportId = Value
        End Set
    End Property
    Private _PrincipalReportId As Integer

    Public Property DescriptionGreen() As String
        Get
            Return _DescriptionGreen
        End Get
        Set(ByVal Value As String)
            _DescriptionGreen = Value
        End Set
    End Property
    Private _DescriptionGreen As String

    Public Property DescriptionYellow() As String
        Get
            Return _DescriptionYellow
        End Get
        Set(ByVal Value As String)
            _DescriptionYellow = Value
        End Set
    End Property
    Private _DescriptionYellow As String

    Public Property DescriptionRed() As String
        Get
            Return _DescriptionRed
        End Get
        Set(ByVal Value As String)
            _DescriptionRed = Value
        End Set
    End Property
    Private _DescriptionRed As String

    ''' <summary>
    ''' Defaults to False when never assigned, and no other member of this class reads it.
    ''' </summary>
    Public Property UsarAgenda() As Boolean
        Get
            Return _UsarAgenda
        End Get
        Set(ByVal Value As Boolean)
            _UsarAgenda = Value
        End Set
    End Property
    Private _UsarAgenda As Boolean

    ''' <summary>
    ''' Holds only Public Const strings, one per property. Visual Basic copies const values into
    ''' calling assemblies at compile time, so changing a column name here requires rebuilding those
    ''' callers.
    ''' </summary>
    Public Class FieldName
        ''' <summary>
        ''' Like Code, Name and Description, this column name differs from its property name. It is
        ''' upper case here and lower case in CLS_SubConjuntosIntegradorInfo.FieldName.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Codigo"
        Public Const Name As String = "Nombre"
        Public Const Description As String = "Descripcion"
        ''' <summary>
        ''' From WorkspaceId to UsarAgenda, each column name is spelled exactly as its property
        ''' name.
        ''' </summary>
        Public Const WorkspaceId As String = "WorkspaceId"
        Public Const ScheduleId As String = "ScheduleId"
        Public Const GreenFilterId As String = "GreenFilterId"
        Public Const YellowFilterId As String = "YellowFilterId"
        Public Const RedFilterId As String = "RedFilterId"
        Public Const ReportGreenId As String = "ReportGreenId"
        Public Const ReportYellowId As String = "ReportYellowId"
        Public Const ReportRedId As String = "ReportRedId"
        Public Const PrincipalReportId As String = "PrincipalReportId"
        Public Const DescriptionGreen As String = "DescriptionGreen"
        Public Const DescriptionYellow As String = "DescriptionYellow"
        Public Const DescriptionRed As String = "DescriptionRed"
        Public Const UsarAgenda As String = "UsarAgenda"
    End Class

End Class
End Namespace
