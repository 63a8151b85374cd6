' Carries one sales executive's data, with nested DataBaseFieldname constants giving the column
' name for each property; every column name equals its property name.
Namespace eBOOK.EntityObjects.DefaultBooks
Public Class CLS_EjecutivoVentasInfo


    Public Class DataBaseFieldname


        Public Const EjecutivoVentas As String = "EjecutivoVentas"
        Public Const eMail As String = "eMail"
        Public Const ParticipaEnLand As String = "ParticipaEnLand"
        Public Const Lider As String = "Lider"
        Public Const cveEjecutivo As String = "cveEjecutivo"
        Public Const Equipo As String = "Equipo"
        Public Const UltimoCorreoLan As String = "UltimoCorreoLan"

    End Class

    Public Property EjecutivoVentas As String
    Public Property eMail As String
    Public Property ParticipaEnLand As String
    Public Property Lider As String
    Public Property cveEjecutivo As String
    Public Property Equipo As String
    ''' <summary>
    ''' UltimoCorreoLan is the only Integer property; the rest are strings, including
    ''' ParticipaEnLand.
    ''' </summary>
    Public Property UltimoCorreoLan As Integer

End Class
End Namespace
