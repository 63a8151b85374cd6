' Pass-through business layer for menu permissions, forwarding every call to
' DataLayer.CLS_MenuPermitions. Permissions are saved and read by one of three keys: user
' initials, position code or group code. GetAllUserPermitions reads all three in one call. No
' state is kept here besides the data object.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer

Namespace Estuder.BusinessLayer
    Public Class CLS_MenuPermitions

        ''' <summary>
        ''' The field initializer creates the data object with each instance, so no constructor is
        ''' needed. ConnectionString reads and writes the data object directly instead of keeping
        ''' its own copy.
        ''' </summary>
        Private _DAL As New DataLayer.CLS_MenuPermitions
        Property ConnectionString As String
            Get
                Return _DAL.ConnectionString
            End Get
            Set(value As String)
                _DAL.ConnectionString = value
            End Set
        End Property


        ''' <summary>
        ''' The permission flag is passed through unchanged, and the data layer's Boolean result is
        ''' returned as is.
        ''' </summary>
        Public Function SaveMenuPermition(Initials As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return _DAL.SaveMenuPermition(Initials, ItemId, Permition)
        End Function

        Public Function SavePositionMenuPermition(PositionCode As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return _DAL.SavePositionMenuPermition(PositionCode, ItemId, Permition)
        End Function

        Public Function SaveGroupMenuPermition(GroupCode As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return _DAL.SaveGroupMenuPermition(GroupCode, ItemId, Permition)
        End Function

        Public Function GetMenuPermitionsByUser(Initials As String) As DataTable
            Return _DAL.GetMenuPermitionsByUser(Initials)
        End Function

        Public Function GetMenuPermitionByPositionCode(PositionCode As String) As DataTable
            Return _DAL.GetMenuPermitionByPositionCode(PositionCode)
        End Function

        Public Function GetMenuPermitionByGroupCode(GroupCode As String) As DataTable
            Return _DAL.GetMenuPermitionByGroupCode(GroupCode)
        End Function

        ''' <summary>
        ''' Sends all three keys to the data layer in a single call and returns its table unchanged.
        ''' </summary>
        Public Function GetAllUserPermitions(Initials As String, PositionCode As String, GroupCode As String) As DataTable
            Return _DAL.GetAllUserPermitions(Initials, PositionCode, GroupCode)
        End Function

        Public Function ActivateMenuForUser(Initials As String) As Boolean
            Return _DAL.ActivateMenuForUser(Initials)
        End Function
    End Class
End Namespace
