Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace ABCP.DataLayer
    ''' <summary>
    ''' Failed login attempts per machine (table INTENTOS_LOGIN, keyed by MAC), in the database of
    ''' [GLOBAL].CONFIG.PassConnectionString.
    ''' </summary>
    Public Class CLS_LockTable
        ''' <summary>
        ''' Counts the tables named INTENTOS_LOGIN in every schema of the database in
        ''' PassConnectionString. The result is True when there is at least one. Callers can check
        ''' this before the other methods, whose statements raise a SQL error when the table is
        ''' missing.
        ''' </summary>
        Public Shared Function ExitsTable() As Boolean
            Return CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'INTENTOS_LOGIN'",
                                                [GLOBAL].CONFIG.PassConnectionString)) > 0
        End Function

        ''' <summary>0 when the machine has no attempts on record.</summary>
        Public Shared Function GetLoginRetries(MAC As String) As Integer
            ' ExecuteScalar gives Nothing when the MAC has no row and DBNull when the row holds
            ' NULL. Both cases come back as 0.
            Dim o As Object = SqlHelper.ExecuteScalar("SELECT INTENTOS FROM INTENTOS_LOGIN WHERE MAC = @MAC", [GLOBAL].CONFIG.PassConnectionString,
                                                      New SqlParameter("@MAC", MAC))
            If o Is Nothing OrElse IsDBNull(o) Then Return 0
            Return CInt(o)
        End Function

        ''' <summary>
        ''' Adds one to the stored count. A machine with no row gets a new row whose count is 1.
        ''' </summary>
        Public Shared Function IncreaseLoginRetries(MAC As String, Info_Equipo As String) As Boolean
            Return SetRetries("INTENTOS + 1", 1, MAC, Info_Equipo)
        End Function

        ''' <summary>
        ''' Sets the count to 0, or creates the row with 0 when the machine has none.
        ''' </summary>
        Public Shared Function ResetLoginRetries(MAC As String, Info_Equipo As String) As Boolean
            Return SetRetries("0", 0, MAC, Info_Equipo)
        End Function

        ''' <summary>Updates the machine's row (count and machine info), or adds it with FirstCount.</summary>
        Private Shared Function SetRetries(NewCount As String, FirstCount As Integer, MAC As String, Info_Equipo As String) As Boolean
            Dim cs As String = [GLOBAL].CONFIG.PassConnectionString
            ' NewCount is spliced into the SQL as text, not passed as a parameter, so it can be an
            ' expression over the current value such as "INTENTOS + 1". A Nothing Info_Equipo is
            ' stored as an empty string.
            Dim rows As Integer = SqlHelper.ExecuteNonQuery("UPDATE INTENTOS_LOGIN SET INTENTOS = " & NewCount & ", INFO_EQUIPO = @Info WHERE MAC = @MAC", cs,
                                                            New SqlParameter("@Info", If(Info_Equipo, "")), New SqlParameter("@MAC", MAC))
            ' The UPDATE touches no row when the MAC is new, and only then is the row inserted
            ' with FirstCount.
            If rows = 0 Then
                rows = SqlHelper.ExecuteNonQuery("INSERT INTO INTENTOS_LOGIN (MAC, INFO_EQUIPO, INTENTOS) VALUES (@MAC, @Info, @Count)", cs,
                                                 New SqlParameter("@MAC", MAC), New SqlParameter("@Info", If(Info_Equipo, "")), New SqlParameter("@Count", FirstCount))
            End If
            ' True when either statement changed at least one row.
            Return rows > 0
        End Function
    End Class
End Namespace
