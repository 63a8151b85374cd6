' Holds the settings for one schedule view: where to load appointments, appointment statuses,
' labels, resources and resource statuses from, how to find each needed value in those sources,
' how its start and end dates are set, and a few timing, filter and process ids. Every data source
' string passes through the same whitespace-to-empty normalization, and RefreshDataTime is clamped
' on both read and write. Five mapping classes and two date classes are created with the object,
' so those properties start out non-Nothing. The nested FieldName constants give a string key for
' each setting. DataResult bundles a configuration with the tables loaded for it, and the
' Mandatory and FieldType attributes tag mapping properties with metadata that reflection can
' read.
Imports System.ComponentModel

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_eSchedulesConfig_Info
    ''' <summary>
    ''' Backing fields for the data source properties, which are the only code that writes them. A
    ''' field may still be Nothing before its setter first runs, so the getter normalizes again on
    ''' read.
    ''' </summary>
    Private _appointmentDataSource As String
    Private _appointmentStatusDataSource As String
    Private _appointmentLabelDataSource As String
    Private _resourceDataSource As String
    Private _resourceStatusDataSource As String
    ''' <summary>
    ''' Backing field for RefreshDataTime; it starts at 0, which already lies inside the clamped
    ''' range.
    ''' </summary>
    Private _refreshDataTime As Integer

#Region "Properties"
    ''' <summary>
    ''' The DisplayName attributes from System.ComponentModel give the Spanish captions that
    ''' property grids and data binding show in place of the property names.
    ''' </summary>
    <DisplayName("Id")>
    Public Property Id As Integer

    <DisplayName("Clave")>
    Public Property Code As String

    <DisplayName("Nombre")>
    Public Property Name As String

    <DisplayName("Descripción")>
    Public Property Description As String

    <DisplayName("Fuera de intervalo")>
    Public Property OutOfInterval As Boolean

    <DisplayName("Origen de datos de catividades")>
    Public Property AppointmentDataSource As String
        Get
            ' Whitespace is checked on read as well as on write, so an object that never had the
            ' setter called still returns String.Empty and never Nothing.
            Return If(String.IsNullOrWhiteSpace(Me._appointmentDataSource), String.Empty, Me._appointmentDataSource)
        End Get
        Set(value As String)
            ' Nothing, "" and whitespace-only text such as "   " are all stored as String.Empty.
            ' Any other text is stored as given with no trimming, so " Citas " keeps its spaces.
            Me._appointmentDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same normalization as AppointmentDataSource: blank input is stored and returned as
    ''' String.Empty.
    ''' </summary>
    <DisplayName("Origen de datos de estatus")>
    Public Property AppointmentStatusDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(Me._appointmentStatusDataSource), String.Empty, Me._appointmentStatusDataSource)
        End Get
        Set(value As String)
            Me._appointmentStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property

    <DisplayName("Origen de datos de estiquetas")>
    Public Property AppointmentLabelDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(Me._appointmentLabelDataSource), String.Empty, Me._appointmentLabelDataSource)
        End Get
        Set(value As String)
            Me._appointmentLabelDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property

    <DisplayName("Origen de datos de recursos")>
    Public Property ResourceDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(Me._resourceDataSource), String.Empty, Me._resourceDataSource)
        End Get
        Set(value As String)
            Me._resourceDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property

    <DisplayName("Origen de datos de estatus de recursos")>
    Public Property ResourceStatusDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(Me._resourceStatusDataSource), String.Empty, Me._resourceStatusDataSource)
        End Get
        Set(value As String)
            Me._resourceStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property

    ''' <summary>
    ''' The default times of day are kept as plain strings, and nothing here parses or validates
    ''' them.
    ''' </summary>
    <DisplayName("Hora inicial default")>
    Public Property AptStartDateTimeOfDay As String

    <DisplayName("Hora final default")>
    Public Property AptEndDateTimeOfDay As String

    ''' <summary>
    ''' The filter ids default to 0 and are not range-checked.
    ''' </summary>
    <DisplayName("Filtro de regístros")>
    Public Property AppointmentFilterId As Integer

    <DisplayName("Filtro de recursos")>
    Public Property ResourceFilterId As Integer

    <DisplayName("Flyout")>
    Public Property FlyoutHtmlText As String

    <DisplayName("Tiempo de ref. de datos")>
    Public Property RefreshDataTime As Integer
        Get
            ' The value is clamped into 0..1440 inclusive by taking Max with 0 and then Min with
            ' 1440. For example, 2000 gives Max(2000, 0) = 2000, then Min(2000, 1440) = 1440.
            Return Math.Min(Math.Max(Me._refreshDataTime, 0), 1440)
        End Get
        Set(value As Integer)
            ' Clamping on write means out-of-range input is silently corrected and never rejected.
            ' For example, -5 becomes 0 and 1440 stays 1440.
            Me._refreshDataTime = Math.Min(Math.Max(value, 0), 1440)
        End Set
    End Property

    ''' <summary>
    ''' The add, edit and delete process ids are plain integers with a default of 0.
    ''' </summary>
    <DisplayName("Id Proceso Agregar")>
    Public Property AddProcessId As Integer

    <DisplayName("Id Proceso Editar")>
    Public Property EditProcessId As Integer

    <DisplayName("Id Proceso Eliminar")>
    Public Property DeleteProcessId As Integer

    ' Start Date
    Public Property StartDateInfo As New CLS_StartDate_Info

    ' End Date
    Public Property EndDateInfo As New CLS_EndDate_Info

    ' Mapeo de citas
    Public Property AppointmentMapping As New CLS_AppointmentMapping_Info

    ' Mapeo de estatus de citas
    Public Property AppointmentStatusMapping As New CLS_AppointmentStatusMapping_Info

    ' Maparo de etiquetas de citas
    Public Property AppointmentLabelMapping As New CLS_AppointmentLabelMapping_Info

    ' Mapeo de recursos
    Public Property ResourceMapping As New CLS_ResourceMapping_Info

    ' Mapeo de estatus de recursos
    Public Property ResourceStatusMapping As New CLS_ResourceStatusMapping_Info
#End Region

#Region "Classes"
    ''' <summary>
    ''' String keys for storing or reading each setting by name. Id uses the key "NUM_DOC" and does
    ''' not follow its property name; several other keys shorten their names, for example
    ''' AppointmentFilterId becomes "AptFilterId".
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Code"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const OutOfInterval As String = "OutOfInterval"

        Public Const AptStartDateTimeOfDay As String = "AptStartDateTimeOfDay"
        Public Const AptEndDateTimeOfDay As String = "StartDateTimeOfDay"
        Public Const AptFilterId As String = "AptFilterId"
        Public Const ResFilterId As String = "ResFilterId"
        Public Const FlyoutHtmlText As String = "FlyoutHtmlText"
        Public Const RefreshDataTime As String = "RefreshDataTime"
        Public Const AddProcessId As String = "AddProcessId"
        Public Const EditProcessId As String = "EditProcessId"
        Public Const DeleteProcessId As String = "DeleteProcessId"

        ''' <summary>
        ''' These eight keys match the eight properties of CLS_StartDate_Info one to one, each with
        ''' a StartDate prefix; DocumentNumber has the key StartDateId.
        ''' </summary>
        Public Const StartDateType As String = "StartDateType"
        Public Const StartDate As String = "StartDate"
        Public Const StartDateBookName As String = "StartDateBookName"
        Public Const StartDateFieldName As String = "StartDateFieldName"
        Public Const StartDateId As String = "StartDateId"
        Public Const StartDateIntervalType As String = "StartDateIntervalType"
        Public Const StartDateIntervalValue As String = "StartDateIntervalValue"
        Public Const StartDateExclude As String = "StartDateExclude"

        ''' <summary>
        ''' These keys match CLS_EndDate_Info in the same way; its AptEndDate property has the key
        ''' EndDate and DocumentNumber has EndDateId.
        ''' </summary>
        Public Const EndDateType As String = "EndDateType"
        Public Const EndDate As String = "EndDate"
        Public Const EndDateBookName As String = "EndDateBookName"
        Public Const EndDateFieldName As String = "EndDateFieldName"
        Public Const EndDateId As String = "EndDateId"
        Public Const EndDateIntervalType As String = "EndDateIntervalType"
        Public Const EndDateIntervalValue As String = "EndDateIntervalValue"
        Public Const EndDateExclude As String = "EndDateExclude"

        ''' <summary>
        ''' Each mapping group (Apt, AptSta, AptLbl, Res, ResSta) starts with a DataSource key,
        ''' followed by one key for each property of the matching mapping class. For example, the
        ''' ten Apt keys after AptDataSource cover the ten properties of
        ''' CLS_AppointmentMapping_Info.
        ''' </summary>
        Public Const AptDataSource As String = "AptDataSource"
        Public Const AptId As String = "AptId"
        Public Const AptSubject As String = "AptSubject"
        Public Const AptDescription As String = "AptDescription"
        Public Const AptEnd As String = "AptEnd"
        Public Const AptStart As String = "AptStart"
        Public Const AptAllDay As String = "AptAllDay"
        Public Const AptLabel As String = "AptLabel"
        Public Const AptStatus As String = "AptStatus"
        Public Const AptLocation As String = "AptLocation"
        Public Const AptResourceId As String = "AptResourceId"

        Public Const AptStaDataSource As String = "AptStaDataSource"
        Public Const AptStaId As String = "AptStaId"
        Public Const AptStaDisplayName As String = "AptStaDisplayName"
        Public Const AptStaColor As String = "AptStaColor"

        Public Const AptLblDataSource As String = "AptLblDataSource"
        Public Const AptLblId As String = "AptLblId"
        Public Const AptLblDisplayName As String = "AptLblDisplayName"
        Public Const AptLblColor As String = "AptLblColor"

        Public Const ResDataSource As String = "ResDataSource"
        Public Const ResId As String = "ResId"
        Public Const ResDisplayName As String = "ResDisplayName"
        Public Const ResParentId As String = "ResParentId"
        Public Const ResStatusId As String = "ResStatusId"
        Public Const ResImage As String = "ResImage"

        Public Const ResStaDataSource As String = "ResStaDataSource"
        Public Const ResStaId As String = "ResStaId"
        Public Const ResStaDisplayName As String = "ResStaDisplayName"
        Public Const ResStaColor As String = "ResStaColor"
        Public Const ResStaImage As String = "ResStaImage"
    End Class
#End Region

#Region "Sub Classes"
    ' Clase para la información de Start Date
    Public Class CLS_StartDate_Info
        ''' <summary>
        ''' Type holds an eDateType, and the specific date, book/field/document reference and
        ''' interval pair sit side by side. This class does not enforce which of them must be filled
        ''' for a given Type.
        ''' </summary>
        Public Property Type As eDateType
        Public Property StartDate As Date
        Public Property BookName As String
        Public Property FieldName As String
        Public Property DocumentNumber As Integer
        Public Property IntervalType As eIntervalType
        Public Property IntervalValue As Integer
        Public Property Exclude As Boolean
    End Class

    ' Clase para la información de End Date
    Public Class CLS_EndDate_Info
        Public Property Type As eDateType
        ''' <summary>
        ''' Unlike the start class, this date property is named AptEndDate, but its FieldName key is
        ''' still EndDate.
        ''' </summary>
        Public Property AptEndDate As Date
        Public Property BookName As String
        Public Property FieldName As String
        Public Property DocumentNumber As Integer
        Public Property IntervalType As eIntervalType
        Public Property IntervalValue As Integer
        Public Property Exclude As Boolean
    End Class

    ' Clase para el Mapeo de citas
    Public Class CLS_AppointmentMapping_Info
        ''' <summary>
        ''' Every mapping property is a String, even where FieldType names Date, Boolean, Integer or
        ''' Image. The attribute records the type expected of the mapped value, while the property
        ''' holds only text. Properties not marked Mandatory have no Mandatory attribute at all,
        ''' rather than Mandatory(False).
        ''' </summary>
        <Mandatory(True)>
        <DisplayName("Id")>
        Public Property AppointmentId As String

        <Mandatory(True)>
        <DisplayName("Asunto")>
        Public Property Subject As String

        ''' <summary>
        ''' Start and End are the two mapping entries that are both required and typed as Date.
        ''' </summary>
        <Mandatory(True)>
        <FieldType(GetType(Date))>
        <DisplayName("Fecha inicial")>
        Public Property Start As String

        <Mandatory(True)>
        <FieldType(GetType(Date))>
        <DisplayName("Fecha final")>
        Public Property [End] As String

        <DisplayName("Descripción")>
        Public Property Description As String

        <DisplayName("Todo el día")>
        <FieldType(GetType(Boolean))>
        Public Property AllDay As String

        <DisplayName("Etiqueta")>
        Public Property Label As String

        <DisplayName("Estatus")>
        Public Property Status As String

        <DisplayName("Ubicación")>
        Public Property Location As String

        <DisplayName("Id de recurso")>
        Public Property ResourceId As String
    End Class

    ' Clase para el Mapeo de los estatus de citas
    Public Class CLS_AppointmentStatusMapping_Info
        <Mandatory(True)>
        <DisplayName("Id")>
        Public Property Id As String

        <Mandatory(True)>
        <DisplayName("Nombre")>
        Public Property DisplayName As String

        ''' <summary>
        ''' Color is declared with an Integer FieldType, and the same pattern repeats in the label
        ''' and resource status mappings.
        ''' </summary>
        <DisplayName("Color")>
        <FieldType(GetType(Integer))>
        Public Property [Color] As String
    End Class

    ' Clase para el Mapeo de los estiquetas de citas
    Public Class CLS_AppointmentLabelMapping_Info
        <Mandatory(True)>
        <DisplayName("Id")>
        Public Property Id As String

        <Mandatory(True)>
        <DisplayName("Nombre")>
        Public Property DisplayName As String

        <DisplayName("Color")>
        <FieldType(GetType(Integer))>
        Public Property [Color] As String
    End Class

    ' Clase para el Mapeo de recursos
    Public Class CLS_ResourceMapping_Info
        <Mandatory(True)>
        <DisplayName("Id")>
        Public Property Id As String

        <Mandatory(True)>
        <DisplayName("Nombre")>
        Public Property DisplayName As String

        <DisplayName("Id padre")>
        Public Property ParentId As String

        <DisplayName("Id estatus")>
        Public Property StatusId As String

        ''' <summary>
        ''' The Image FieldType refers to System.Drawing.Image, so this assembly needs the
        ''' System.Drawing reference.
        ''' </summary>
        <DisplayName("Imagen")>
        <FieldType(GetType(Drawing.Image))>
        Public Property Image As String

    End Class

    Public Class CLS_ResourceStatusMapping_Info
        <Mandatory(True)>
        <DisplayName("Id")>
        Public Property Id As String

        <Mandatory(True)>
        <DisplayName("Nombre")>
        Public Property DisplayName As String

        <DisplayName("Color")>
        <FieldType(GetType(Integer))>
        Public Property [Color] As String

        <DisplayName("Imagen")>
        <FieldType(GetType(Drawing.Image))>
        Public Property Image As String
    End Class

    ''' <summary>
    ''' Bundles a configuration with one DataTable for each of its five data sources, plus two pairs
    ''' of dates and a layout XML string. No rule linking the dates to each other or to the
    ''' configuration is enforced here.
    ''' </summary>
    Public Class DataResult
        Public Property SchedulesConfigInfo As CLS_eSchedulesConfig_Info
        Public Property TableAppointments As DataTable
        Public Property TableAppointmentStatuses As DataTable
        Public Property TableAppointmentLabels As DataTable
        Public Property TableResources As DataTable
        Public Property TableResourceStatuses As DataTable
        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property LimitStartDate As Date
        Public Property LimitEndDate As Date
        Public Property ScheduleLayoutXml As String
    End Class

    ' Clase para separar por seccion los filtros seccionados
    Public Enum eFilterSection
        NONE
        APPOINTMENT
        RESOURCE
    End Enum

    ' Clase para tipo de fecha
    Public Enum eDateType
        <Description("Intervalo")>
        INTERVAL
        <Description("Solicitar parámetro")>
        PARAMETER
        <Description("Campo de book")>
        BOOKFIELD
    End Enum

    ' Clase para tipo de intervalo
    Public Enum eIntervalType
        ''' <summary>
        ''' CURRENT_DATE through YEARS take the values 0 to 5 in order; CURRENT_DATE is the default
        ''' for an unset IntervalType.
        ''' </summary>
        <Description("Fecha actual")>
        CURRENT_DATE
        <Description("Fecha específica")>
        SPECIFIC_DATE
        <Description("Días")>
        DAYS
        <Description("Semanas")>
        WEEKS
        <Description("Meses")>
        MONTHS
        <Description("Años")>
        YEARS
    End Enum
#End Region

#Region "Class Attributes"
    ''' <summary>
    ''' AttributeTargets.All lets the compiler accept this attribute on any target. Because
    ''' AllowMultiple is not set, it defaults to False, so one Mandatory attribute is allowed per
    ''' member.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)>
    Public Class Mandatory
        Inherits Attribute

        ''' <summary>
        ''' The constructor is the only place Value is set, since the read-only auto-property can be
        ''' assigned only here.
        ''' </summary>
        Public Sub New(Value As Boolean)
            Me.Value = Value
        End Sub

        Public Overridable ReadOnly Property Value As Boolean

    End Class

    ''' <summary>
    ''' Follows the same pattern as Mandatory, but stores a Type. Passing Nothing would leave Value
    ''' as Nothing, and nothing here prevents that.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)>
    Public Class FieldType
        Inherits Attribute
        Public Sub New(Value As Type)
            Me.Value = Value
        End Sub
        Public Overridable ReadOnly Property Value As Type
    End Class
#End Region

End Class
End Namespace
