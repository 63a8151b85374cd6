''' <summary>
''' The session: the calling program sets CONFIG (connection strings, project code) and gUsuario (the signed-in user).
''' </summary>
Public Module [GLOBAL]
    Public Const C_NO As String = "NO"

    Public CONFIG As BusinessLayer.CLS_Config99
    Public gUsuario As Classes.CLS_USUARIO
    Public LoadFromDbMinetra As Boolean
    Public SateliteProductName As String
End Module
