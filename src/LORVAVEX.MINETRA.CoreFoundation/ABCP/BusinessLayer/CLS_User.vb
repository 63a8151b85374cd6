Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.BusinessLayer
    ''' <summary>
    ''' Reads a user from table USUARIOS.
    ''' </summary>
    Public Class CLS_User
        Public Property ConnectionString As String

        ''' <summary>The user, or Nothing when there is none with that Id.</summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_UserInfo
            ' The query is parameterized on Id and only the first row returned is read, so any
            ' further rows with the same Id are ignored.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM USUARIOS WHERE Id = @Id", ConnectionString, New SqlParameter("@Id", Id))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim dr As DataRow = dt.Rows(0)
            ' Id is converted without a NULL check, so the row must carry it. Every other column
            ' is copied only when it is not NULL, and a NULL column leaves that property at
            ' whatever value a new CLS_UserInfo holds.
            Dim info As New CLS_UserInfo With {.Id = CInt(dr(CLS_UserInfo.FieldName.Id))}
            With info
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Initials)) Then .Initials = CStr(dr(CLS_UserInfo.FieldName.Initials))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Name)) Then .Name = CStr(dr(CLS_UserInfo.FieldName.Name))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Login)) Then .Login = CStr(dr(CLS_UserInfo.FieldName.Login))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Password)) Then .Password = CStr(dr(CLS_UserInfo.FieldName.Password))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.PositionId)) Then .PositionId = CInt(dr(CLS_UserInfo.FieldName.PositionId))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Level)) Then .Level = CInt(dr(CLS_UserInfo.FieldName.Level))
                ' CShort narrows the stored day to a Short. A stored value outside -32768..32767
                ' throws OverflowException instead of being clipped.
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.InitialDay)) Then .InitialDay = CShort(dr(CLS_UserInfo.FieldName.InitialDay))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.FinalDay)) Then .FinalDay = CShort(dr(CLS_UserInfo.FieldName.FinalDay))
                ' CDate accepts either a Date value or a date string. A string is parsed under the
                ' current culture.
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.InitialHour)) Then .InitialHour = CDate(dr(CLS_UserInfo.FieldName.InitialHour))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.FinalHour)) Then .FinalHour = CDate(dr(CLS_UserInfo.FieldName.FinalHour))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Days)) Then .Days = CStr(dr(CLS_UserInfo.FieldName.Days))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Email)) Then .Email = CStr(dr(CLS_UserInfo.FieldName.Email))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.Code)) Then .Code = CStr(dr(CLS_UserInfo.FieldName.Code))
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.ChiefId)) Then .ChiefId = CInt(dr(CLS_UserInfo.FieldName.ChiefId))
                ' The column named by FieldName.UseEmail fills the property UseMail. The two names
                ' differ, so both must be kept in step if either is renamed.
                If Not IsDBNull(dr(CLS_UserInfo.FieldName.UseEmail)) Then .UseMail = CBool(dr(CLS_UserInfo.FieldName.UseEmail))
            End With
            Return info
        End Function
    End Class
End Namespace
