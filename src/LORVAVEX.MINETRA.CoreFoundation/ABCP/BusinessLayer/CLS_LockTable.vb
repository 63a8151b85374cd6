Namespace ABCP.BusinessLayer
Public Class CLS_LockTable
    Public Shared Function ExitsTable() As Boolean
        Return DataLayer.CLS_LockTable.ExitsTable()
    End Function

    ''' <summary>
    ''' Obtiene el número de intentos de inicio de sesión que se han realizado fallidos desde el equipo
    ''' </summary>
    ''' <param name="MAC">Identificador único del equipo</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLoginRetries(ByVal MAC As String) As Integer
        ' The count is kept per machine, keyed by MAC, not per user account.
        Return DataLayer.CLS_LockTable.GetLoginRetries(MAC)
    End Function

    ''' <summary>
    ''' Both increase and reset key the count by MAC and pass Info_Equipo to the data layer
    ''' unchanged.
    ''' </summary>
    Public Shared Function IncreaseLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return DataLayer.CLS_LockTable.IncreaseLoginRetries(MAC, Info_Equipo)
    End Function

    ''' <summary>
    ''' Limpia los intentos realizados desde un equipo
    ''' </summary>
    ''' <param name="MAC">Identificador único del equipo</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ResetLoginRetries(ByVal MAC As String, ByVal Info_Equipo As String) As Boolean
        Return DataLayer.CLS_LockTable.ResetLoginRetries(MAC, Info_Equipo)
    End Function
End Class
End Namespace
