Namespace Common.DataLayer
    ''' <summary>
    ''' Data access of the environment variables; the project variables it reads are served by CLS_ProjectVariableBAL.
    ''' </summary>
    Public Class CLS_EnvironmentVariablesDAL
    End Class
End Namespace
