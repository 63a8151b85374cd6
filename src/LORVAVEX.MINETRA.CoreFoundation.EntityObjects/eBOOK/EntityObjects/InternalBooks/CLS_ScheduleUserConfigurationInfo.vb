' Holds one user's schedule display settings as a plain property bag: working hours, time
' interval, look-ahead days, view and grouping options, and a set of three colours (duration, text
' and background) for each activity state. The nested FieldName constants give the short key under
' which each setting is stored, so code that loads or saves these settings maps keys to properties
' through them. Nothing here validates or converts values.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleUserConfigurationInfo

#Region "Fields"
    ''' <summary>
    ''' Most keys are short codes, not property names, but the last seven match their property
    ''' names. Each colour key is C plus DUR, TEX or FON, then an optional state letter.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> _
    Public Class FieldName
#Region "Fields"
        Public Const InitialHour As String = "HINI"
        Public Const FinalHour As String = "HFIN"
        Public Const Interval As String = "INTER"
        Public Const AnticipationDays As String = "DANT"
        Public Const ViewExpiredActivities As String = "PVEN"
        Public Const DurationColor As String = "CDUR"
        Public Const TextColor As String = "CTEX"
        Public Const BackgroundColor As String = "CFON"
        Public Const DurationInProcessColor As String = "CDURP"
        Public Const TextInProcessColor As String = "CTEXP"
        Public Const BackgroundInProcessColor As String = "CFONP"
        Public Const DurationFinishedColor As String = "CDURT"
        Public Const TextFinishedColor As String = "CTEXT"
        Public Const BackgroundFinishedColor As String = "CFONT"
        Public Const DurationCancelledColor As String = "CDURC"
        Public Const TextCancelledColor As String = "CTEXC"
        Public Const BackgroundCancelledColor As String = "CFONC"
        Public Const DurationFinalizadoColor As String = "CDURF"
        Public Const TextFinalizadoColor As String = "CTEXF"
        Public Const BackgroundFinalizadoColor As String = "CFONF"
        Public Const GroupType As String = "GroupType"
        Public Const ActiveViewType As String = "ActiveViewType"
        Public Const SnapToCells As String = "SnapToCells"
        Public Const WorkTimeOnly As String = "WorkTimeOnly"
        Public Const CalendarLocation As String = "CalendarLocation"
        Public Const AllowShowMultiSchedule As String = "AllowShowMultiSchedule"
        Public Const AllowScheduleChange As String = "AllowScheduleChange"
#End Region
    End Class
#End Region

#Region "Properties"
	''' <summary>
	''' The hours are kept as text, not times, so their format is whatever the loading code stores,
	''' and both start as Nothing.
	''' </summary>
	Public Property InitialHour() As String
	Public Property FinalHour() As String
	''' <summary>
	''' Interval and AnticipationDays accept any integer, including zero or negative values, because
	''' no check is made here.
	''' </summary>
	Public Property Interval() As Integer
	Public Property AnticipationDays() As Integer
	Public Property ViewExpiredActivities() As Boolean

    ''' <summary>
    ''' Each Color starts as Color.Empty until set, so code that paints with these should expect an
    ''' unset colour.
    ''' </summary>
    Public Property DurationColor() As System.Drawing.Color
    Public Property TextColor() As System.Drawing.Color
    Public Property BackgroundColor() As System.Drawing.Color

    Public Property DurationInProcessColor() As System.Drawing.Color
    Public Property TextInProcessColor() As System.Drawing.Color
    Public Property BackgroundInProcessColor() As System.Drawing.Color

    Public Property DurationFinishedColor() As System.Drawing.Color
    Public Property TextFinishedColor() As System.Drawing.Color
    Public Property BackgroundFinishedColor() As System.Drawing.Color

    Public Property DurationCancelledColor() As System.Drawing.Color
	Public Property TextCancelledColor() As System.Drawing.Color
	Public Property BackgroundCancelledColor() As System.Drawing.Color

	Public Property DurationFinalizadoColor() As System.Drawing.Color
	Public Property TextFinalizadoColor() As System.Drawing.Color
	Public Property BackgroundFinalizadoColor() As System.Drawing.Color

    ''' <summary>
    ''' The explicit 0 is the same as the Integer default, so it changes nothing.
    ''' </summary>
    Public Property GroupType() As Int32 = 0
    Public Property ActiveViewType() As Int32 = 0

	Public Property SnapToCells() As Int32
	Public Property WorkTimeOnly() As Boolean
	Public Property CalendarLocation() As Int32

	Public Property AllowShowMultiSchedule() As Boolean
	Public Property AllowScheduleChange() As Boolean
#End Region
End Class
End Namespace
