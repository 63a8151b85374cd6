Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.BusinessLayer
Public Class CLS_Permission
    Private _CLS_Permission As New DataLayer.CLS_Permission

    Public Property ConnectionString As String
        Get
            Return _CLS_Permission.ConnectionString
        End Get
        Set(value As String)
            _CLS_Permission.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene el objeto Permiso que define a un elemento
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_PermissionInfo
        Return _CLS_Permission.GetEntityObject(Id)
    End Function

    ''' <summary>
    ''' Obtiene el permiso de un elemento especificado
    ''' </summary>
    ''' <param name="SystemId">Id del sistema</param>
    ''' <param name="Index">Corresponde a la posición binaria que se utilizará para determinar el permiso </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEntityObject(ByVal SystemId As Integer, ByVal Index As Integer) As CLS_PermissionInfo
        Return _CLS_Permission.GetEntityObject(SystemId, Index)
    End Function

    ''' <summary>
    ''' Id 0 inserts and any other Id updates. The result is whatever the data layer returns for
    ''' that operation. A null argument and any data-layer failure are both rethrown as one
    ''' Exception with a context prefix and the original message text.
    ''' </summary>
    Public Function Save(ByVal PermissionInfo As CLS_PermissionInfo) As Integer
        Try
            If Not PermissionInfo Is Nothing Then
                If PermissionInfo.Id = 0 Then
                    Return _CLS_Permission.Insert(PermissionInfo)
                Else
                    Return _CLS_Permission.Update(PermissionInfo)
                End If
            Else
                Throw New Exception("El Objeto Destino no es válido")
            End If
        Catch ex As Exception
            Dim ErrMsg As String = String.Format("CLS_Permission.Save => Al guardar el permiso indicado ha ocurrido un error. Error => {0}", ex.Message)
            Console.WriteLine(ErrMsg)
            Throw New Exception(ErrMsg)
        End Try
    End Function

    Public Function CreateSystemPermission(ByVal SystemId As Integer, ByVal Index As Integer, ByVal Description As String, ByVal UserDefault As Boolean) As Integer
        Return _CLS_Permission.CreateSystemPermission(SystemId, Index, Description, UserDefault)
    End Function
End Class
End Namespace
