' Holds one schedule appointment record: FieldName lists the column names a data layer maps onto
' the properties, and eStatus gives the status codes stored in StatusId. Several defaults are
' computed when an instance is constructed. AssignedUser and Supervisor copy the current login
' from [GLOBAL].gUsuario, ModificationDate takes the current time, and StartDate takes today's
' midnight, so two instances created at different moments start with different values.
Imports LORVAVEX.EVRERA

Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleAppointmentInfo
	''' <summary>
	''' Many columns differ from their property names; for example, Resultado is stored in
	''' "NoUsado1" and StartMinute in "MinutosInicio".
	''' </summary>
	Public Class FieldName
		Public Const Id As String = "num_doc"
		Public Const CreationDate As String = "fha_alta"
		Public Const ActivityTypeName As String = "TipoActividad"
		Public Const Comment As String = "Comentario"
		Public Const AssignedUser As String = "UsuarioAsignado"
		Public Const Supervisor As String = "Supervisor"
		Public Const Help1 As String = "Ayuda1"
		Public Const HelpId1 As String = "IdHelp1"
		Public Const Help2 As String = "Ayuda2"
		Public Const HelpId2 As String = "IdHelp2"
		Public Const Help3 As String = "Ayuda3"
		Public Const HelpId3 As String = "IdHelp3"
		Public Const SubActivityTypeName As String = "SubTipoAct"
		Public Const HighPriority As String = "AltaPrioridad"
		Public Const ModificationDate As String = "FechaCambio"
		Public Const StartDate As String = "FechaInicio"
		Public Const ReprogDate As String = "FechaReprog"
		Public Const EstimatedDate As String = "FechaEstimada"
		Public Const OriginalDate As String = "FechaOriginal"
		Public Const EndDate As String = "FechaTerminacion"
		Public Const CancelationDate As String = "FechaCancelacion"
		Public Const StartHour As String = "HoraInicio"
		Public Const StartMinutes As String = "MinutosInicio"
		Public Const StatusId As String = "Estatus"
		Public Const ScheduleConfigCode As String = "ScheduleConfigCode"
		Public Const Notify As String = "Notify"
		Public Const Resultado As String = "NoUsado1"
		Public Const Supervisor2 As String = "Supervisor2"
		Public Const AsignadoPor As String = "AsignadoPor"
		Public Const Meta As String = "Meta"
		Public Const Enterado As String = "Enterado"
		Public Const AllDay As String = "AllDay"
		Public Const Location As String = "Location"
		Public Const PercentComplete As String = "PercentComplete"
		Public Const ReminderInfo As String = "ReminderInfo"
		Public Const Type As String = "Type"
	End Class
	''' <summary>
	''' A fresh instance has StatusId 0, which is New.
	''' </summary>
	Public Enum eStatus
		[New] = 0
		Programmed = 1
		InCurse = 2
		Finished = 3
		Cancelled = 4
	End Enum
	''' <summary>
	''' The field is Protected, so derived classes can set the Id without going through the
	''' property.
	''' </summary>
	Protected m_Id As Long
	Public Property Id As Long
		Get
			Return m_Id
		End Get
		Set(value As Long)
			m_Id = value
		End Set
	End Property
	Public Property CreationDate As DateTime
	Public Property ActivityTypeName As String = String.Empty
	Public Property Comment As String = String.Empty
	''' <summary>
	''' Each new instance reads [GLOBAL].gUsuario.Login when it is constructed, so that login must be
	''' available before any appointment is created.
	''' </summary>
	Public Property AssignedUser As String = [GLOBAL].gUsuario.Login
	''' <summary>
	''' Supervisor defaults to the same login as AssignedUser, so both start equal.
	''' </summary>
	Public Property Supervisor As String = [GLOBAL].gUsuario.Login
	Public Property Help1 As String = String.Empty
	Public Property HelpId1 As Integer
	Public Property Help2 As String = String.Empty
	Public Property HelpId2 As Integer
	Public Property Help3 As String = String.Empty
	Public Property HelpId3 As Integer
	Public Property SubActivityTypeName As String = String.Empty
	''' <summary>
	''' The priority is a string flag rather than a Boolean, and it defaults to the C_NO constant.
	''' </summary>
	Public Property HighPriority As String = C_NO
	Public Property ModificationDate As Date = Now
	''' <summary>
	''' Only the date part is kept; for example, an instance built at 14:35 gets that day at
	''' 00:00:00, while StartHour and StartMinute start at 0.
	''' </summary>
	Public Property StartDate As Date = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
	''' <summary>
	''' The dates from here through CancelationDate have no initializer, so they hold Date.MinValue
	''' until set.
	''' </summary>
	Public Property ReprogDate As Date
	Public Property EstimatedDate As Date
	Public Property OriginalDate As Date
	Public Property EndDate As Date
	Public Property CancelationDate As Date
	Public Property StartHour As Integer
	Public Property StartMinute As Integer
	Public Property StatusId As eStatus
	''' <summary>
	''' The strings from here through Enterado start as Nothing, unlike the earlier strings, which
	''' default to String.Empty.
	''' </summary>
	Public Property ScheduleConfigCode As String
	Public Property Notify As Boolean
	Public Property Resultado As String
	Public Property Supervisor2 As String
	Public Property AsignadoPor As String
	Public Property Meta As String
	Public Property Enterado As String
	Public Property AllDay As Boolean = False
	Public Property Location As String = String.Empty
	Public Property PercentComplete As Integer = 0
	Public Property ReminderInfo As String = String.Empty
	Public Property Type As Integer = 0
End Class
End Namespace
