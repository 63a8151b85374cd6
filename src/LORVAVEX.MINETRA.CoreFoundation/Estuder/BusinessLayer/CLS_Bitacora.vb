' Writes and reads log entries through a data-layer object that holds this object's connection
' string, and copies user-based entries into a statistics store. Every push first checks for a
' marker file at a fixed path. While that file exists, the push returns 0 and writes nothing. The
' shorter user-based overloads all call the five-argument one, filling in an empty form name and
' element 0, so that overload is the only place where both stores are written. Report, lookup,
' space and cleanup calls pass straight to the data layer.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.EntityObjects
Namespace Estuder.BusinessLayer
Public Class CLS_Bitacora
    ''' <summary>
    ''' ConnectionString only forwards to this object, so the value is kept here and not in this
    ''' class.
    ''' </summary>
    Private _DAL As New DataLayer.CLS_Bitacora
    ''' <summary>
    ''' Created with its own default state; setting ConnectionString does not reach it.
    ''' </summary>
    Private bitacoraEstadisticas As New CLS_BitacoraEstadisticas_BAL
    Public Property ConnectionString As String
        Get
            Return _DAL.ConnectionString
        End Get
        Set(value As String)
            _DAL.ConnectionString = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the station name given by the caller and writes only the data-layer entry, with no
    ''' statistics record.
    ''' </summary>
    <Obsolete("Función obsoleta")> Public Function PushBitacora(ByVal UserId As Integer, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String) As Integer
        If IsUpgrading() Then
            Return 0
        End If
        Return _DAL.PushBitacora(UserId, LogType, LogMessage, StationName)
    End Function
    <Obsolete("Función obsoleta")> Public Function PushBitacora(ByVal UserId As Integer, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String) As Integer
        If IsUpgrading() Then
            Return 0
        End If
        ' The station name defaults to the local machine name.
        Return _DAL.PushBitacora(UserId, LogType, LogMessage, System.Windows.Forms.SystemInformation.ComputerName)
    End Function
    Public Function PushBitacora(ByVal User As EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal formName As String, ByVal element As CLS_OptionTypeInfo.eMinetraElement) As Integer
        If IsUpgrading() Then
            Return 0
        End If
        ' The id returned is the data layer's. The statistics push runs only after this call
        ' returns, so if this call throws, no statistics record is written.
        Dim LogId As Integer = _DAL.PushBitacora(User, LogType, LogMessage, System.Windows.Forms.SystemInformation.ComputerName, EVRERA.GLOBAL.SateliteProductName, formName, element, "Strix")
        ' The project code is passed only when IsNumeric accepts it, otherwise 0; for example "12"
        ' gives 12 and "ABC" gives 0.
        bitacoraEstadisticas.PushBitacora(User, LogType, LogMessage, formName, element, CInt(If(IsNumeric(CONFIG.ProjectCode), CONFIG.ProjectCode, 0)))
        Return LogId
    End Function
    Public Function PushBitacora(ByVal User As EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal element As CLS_OptionTypeInfo.eMinetraElement) As Integer
        Return PushBitacora(User, LogType, LogMessage, String.Empty, element)
    End Function
    Public Function PushBitacora(ByVal User As EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal formName As String) As Integer
        ' Element 0 stands for no element, the same value the three-argument overload passes.
        Return PushBitacora(User, LogType, LogMessage, formName, 0)
    End Function
    Public Function PushBitacora(ByVal User As EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String) As Integer
        Return PushBitacora(User, LogType, LogMessage, String.Empty, 0)
    End Function
    Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date) As DataTable
        Return _DAL.GetSimpleReport(InitialDate, FinalDate)
    End Function
    Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal UserId As String) As DataTable
        Return _DAL.GetSimpleReport(InitialDate, FinalDate, UserId)
    End Function
    Public Function ExisteEnBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, _
                                       ByVal TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
        Return _DAL.ExisteEnBitacora(InitialDate, FinalDate, TipoBitacora)
    End Function
    Public Function GetBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, _
                                       ByVal TipoBitacora As CLS_BitacoraInfo.eType, ByVal Mensaje As String) As System.Collections.Generic.List(Of CLS_BitacoraInfo)
        Return _DAL.GetBitacora(InitialDate, FinalDate, TipoBitacora, Mensaje)
    End Function
    Public Function SpaceUsed(ByVal Dias As Integer) As Single
        Return _DAL.SpaceUsed(Dias)
    End Function
    Public Function CleanBitacora(ByVal Dias As Integer) As Boolean
        Return _DAL.CleanBitacora(Dias)
    End Function
    ''' <summary>
    ''' The check runs on every push, so creating or deleting the file takes effect at once, without
    ''' a restart.
    ''' </summary>
    Private Function IsUpgrading() As Boolean
        Return System.IO.File.Exists("C:\upgr.pcm")
    End Function
End Class
End Namespace
