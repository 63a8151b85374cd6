' Holds one message record as plain data, with no methods or shared state. FieldName gives the
' string key for each property, and the two enums restrict MessageType and Status.
Namespace ABCP.EntityObjects

	Public Class CLS_MessageInfo
        ''' <summary>
        ''' Most keys share their property's name, but Type and RequireConfirmation do not.
        ''' MessageLine1 through MessageLine5 are five keys with no matching property. The single
        ''' Message property has no key of its own.
        ''' </summary>
        Public Class FieldName
            Public Const Id = "ID"
            Public Const Type = "MTIPO__77"
            Public Const Status = "MSTATUS77"
            Public Const DestinationId = "MCVEDES77"
            Public Const SenderName = "MNOMORI77"
            Public Const CreationDate = "MFHACAP77"
            Public Const CreationHour = "MHRACAP77"
            Public Const InitialDate = "MFHAINI77"
            Public Const FinalDate = "MFHAFIN77"
			Public Const MessageLine1 = "MLINEA177"
			Public Const MessageLine2 = "MLINEA277"
			Public Const MessageLine3 = "MLINEA377"
			Public Const MessageLine4 = "MLINEA477"
			Public Const MessageLine5 = "MLINEA577"
			Public Const SenderId = "MSENDER77"
			Public Const RequireConfirmation = "MCONFIRM77"
            Public Const Asunto As String = "mAsunto"
            Public Const Ubicacion As String = "mUbicacion"
            Public Const ScheduleCode As String = "ScheduleCode"
            Public Const ActivityId As String = "ActivityId"
            Public Const HTMLField As String = "HTMLField"
            Public Const IdConfirmationMessage As String = "MCIDCONFIRM77"
            Public Const DestinoMails As String = "DestinoMails"
            Public Const IdHelp1 As String = "IdHelp1"
            Public Const IdHelp2 As String = "IdHelp2"
            Public Const IdHelp3 As String = "IdHelp3"
            Public Const Ayuda1 As String = "Ayuda1"
            Public Const Ayuda2 As String = "Ayuda2"
            Public Const Ayuda3 As String = "Ayuda3"
			Public Const InitialHour As String = "MHORAINI"
		End Class

		''' <summary>
		''' The implicit values are Message = 0, Flag = 1 and Schedule = 2, so an unset MessageType
		''' reads as Message. Reordering the members changes their numbers.
		''' </summary>
		Public Enum eMessageType
			Message
			Flag
			Schedule
		End Enum

		''' <summary>
		''' The values are Read = 0 and New = 1, so a new instance's Status starts as Read. New
		''' needs brackets because it is a Visual Basic keyword.
		''' </summary>
		Public Enum eStatus
			Read
			[New]
		End Enum

		Property Id As Integer
        Property MessageType As eMessageType
        Property Status As eStatus
		Property DestinationId As Integer
        Property SenderName As String
        ''' <summary>
        ''' Unset Date properties hold Date.MinValue. CreationHour and InitialHour are kept as
        ''' separate text.
        ''' </summary>
        Property CreationDate As Date
        Property CreationHour As String
        Property InitialDate As Date
        Property FinalDate As Date
        Property Message As String
		Property SenderId As Integer
        ''' <summary>
        ''' Keyed by RequireConfirmation, not by a same-named constant.
        ''' </summary>
        Property NeedReadConfirmation As Boolean
        Property Asunto As String
        Property Ubicacion As String
        Property ScheduleCode As String
        Property ActivityId As Integer
        Property HTMLField As String
        Property IdConfirmationMessage As Integer
        Property DestinoMails As String
        Property IdHelp1 As Integer
        Property IdHelp2 As Integer
        Property IdHelp3 As Integer
        Property Ayuda1 As String
        Property Ayuda2 As String
        Property Ayuda3 As String
        Property InitialHour As String
	End Class
End Namespace
