Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
    ''' <summary>
    ''' The signed-in user ([GLOBAL].gUsuario). Subordinates come from the users' table (USUARIOS, IDJEFE = the chief's Id).
    ''' </summary>
    Public Class CLS_USUARIO
        Public Property Login As String
        Public Property Password As String
        Public Property Nombre As String
        Public Property Iniciales As String

        ''' <summary>
        ''' The initials of the user and of everyone under the user, quoted and separated by commas ('AB','CD').
        ''' </summary>
        Public Function GetInicialesYSusSubordinados(Usuario As CLS_USUARIO) As String
            Return GetYSusSubordinados(Usuario, "INICPW")
        End Function

        ''' <summary>
        ''' The logins of the user and of everyone under the user, quoted and separated by commas.
        ''' </summary>
        Public Function GetLoginYSusSubordinados(Usuario As CLS_USUARIO) As String
            Return GetYSusSubordinados(Usuario, "LOGIN")
        End Function

        Private Function GetYSusSubordinados(Usuario As CLS_USUARIO, Column As String) As String
            Dim sql As String = "WITH SUB AS (SELECT Id, INICPW, LOGIN FROM USUARIOS WHERE LOGIN = @Login" &
                " UNION ALL SELECT U.Id, U.INICPW, U.LOGIN FROM USUARIOS U INNER JOIN SUB ON U.IDJEFE = SUB.Id)" &
                " SELECT " & Column & " FROM SUB"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.PassConnectionString, New SqlParameter("@Login", Usuario.Login))
            Dim values As New List(Of String)
            For Each dr As DataRow In dt.Rows
                values.Add("'" & dr(0).ToString().Trim().Replace("'", "''") & "'")
            Next
            Return String.Join(",", values)
        End Function
    End Class
End Namespace
