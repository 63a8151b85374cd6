' Resolves an eVariable to its current value, read from the gUsuario object or the system clock,
' and returns it as Object, so callers must cast according to the variable. If reading it throws,
' the message is formatted through a resource string, written to the console and rethrown as a new
' Exception.
Imports LORVAVEX.EVRERA.[GLOBAL]

Namespace Common.EntityObjects
    Public Class CLS_EnvironmentVariables
        Public Const PROGRAM_CODE As String = "ENTORNO"

        ''' <summary>
        ''' None, MesProcesoSinf, AnioProcesoSinf, GalleryFolder and UploadFolder have no case
        ''' below, so they return Nothing.
        ''' </summary>
        Enum eVariable
            None = 0
            Usuario
            Contraseña
            FechaActual
            NombreDelUsuario
            InicialesDelUsuario
            InicialesYSusSubordinados
            LoginYSusSubordinados
            MesProcesoSinf
            AnioProcesoSinf
            GalleryFolder
            UploadFolder
        End Enum

        Public Shared Function GetEnvironmentVariableValue(ByVal Variable As eVariable) As Object
            Try
                Select Case Variable
                    Case eVariable.Usuario : Return gUsuario.Login
                    Case eVariable.Contraseña : Return gUsuario.Password
                    Case eVariable.FechaActual : Return DateTime.Now
                    Case eVariable.NombreDelUsuario : Return gUsuario.Nombre
                    Case eVariable.InicialesDelUsuario : Return gUsuario.Iniciales
                    Case eVariable.InicialesYSusSubordinados : Return gUsuario.GetInicialesYSusSubordinados(gUsuario)
                    Case eVariable.LoginYSusSubordinados : Return gUsuario.GetLoginYSusSubordinados(gUsuario)
                    Case Else : Return Nothing
                End Select
            Catch ex As Exception
                Dim msg = String.Format(My.Resources.MessageResource.ex0100001, ex.Message)
                Console.WriteLine(msg)
                ' Only the formatted text survives, because the original exception is not passed
                ' on as InnerException.
                Throw New Exception(msg)
            End Try
        End Function

    End Class
End Namespace
