Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Corp.BusinessLayer
    ''' <summary>
    ''' Reads a project's record (its connection settings) from the PROJECTS table of the corporate database.
    ''' </summary>
    Public Class CLS_Projects_BAL

        ''' <summary>
        ''' Reads the project through the system connection of [GLOBAL].CONFIG.
        ''' </summary>
        Public Shared Function GetProject(ProjectId As Integer) As CLS_ProjectInfo
            ' Uses the system connection from CONFIG. Callers that need another corporate database
            ' call the two-argument overload.
            Return GetProject(ProjectId, EVRERA.GLOBAL.CONFIG.SystemConnectionString)
        End Function

        ''' <summary>
        ''' Nothing when no project has that Id.
        ''' </summary>
        Public Shared Function GetProject(ProjectId As Integer, MinetraCorpConnection As String) As CLS_ProjectInfo
            ' Any failure, such as a missing column or a failed conversion, is rethrown as a plain
            ' Exception whose message has a "GetProject:" prefix.
            Try
                ' The project Id is matched against the CVE_ENC column. Only the first row is read
                ' if several match.
                Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM PROJECTS WHERE CVE_ENC = @Id", MinetraCorpConnection, New SqlParameter("@Id", ProjectId))
                If dt.Rows.Count = 0 Then
                    Return Nothing
                End If
                Dim r As DataRow = dt.Rows(0)
                Dim p As New CLS_ProjectInfo
                ' Id is converted without a DBNull check, so a NULL there fails and is reported
                ' through the catch below.
                p.Id = CInt(r(CLS_ProjectInfo.FieldName.Id))
                ' A NULL creation date leaves the property at its default value.
                If Not IsDBNull(r(CLS_ProjectInfo.FieldName.CreationDate)) Then p.CreationDate = CDate(r(CLS_ProjectInfo.FieldName.CreationDate))
                ' Each text field goes through Text, so a NULL column becomes an empty string,
                ' never Nothing.
                p.ProjectKey = Text(r, CLS_ProjectInfo.FieldName.ProjectKey)
                p.ProjectCode = Text(r, CLS_ProjectInfo.FieldName.ProjectCode)
                p.ProjectName = Text(r, CLS_ProjectInfo.FieldName.ProjectName)
                p.EbookServer = Text(r, CLS_ProjectInfo.FieldName.EbookServer)
                p.EbookUser = Text(r, CLS_ProjectInfo.FieldName.EbookUser)
                p.EbookPassword = Text(r, CLS_ProjectInfo.FieldName.EbookPassword)
                p.EbookDatabase = Text(r, CLS_ProjectInfo.FieldName.EbookDatabase)
                p.PasswordServer = Text(r, CLS_ProjectInfo.FieldName.PasswordServer)
                p.PasswordUser = Text(r, CLS_ProjectInfo.FieldName.PasswordUser)
                p.PasswordPassword = Text(r, CLS_ProjectInfo.FieldName.PasswordPassword)
                p.PasswordDatabase = Text(r, CLS_ProjectInfo.FieldName.PasswordDatabase)
                p.MinetraServer = Text(r, CLS_ProjectInfo.FieldName.MinetraServer)
                p.MinetraUser = Text(r, CLS_ProjectInfo.FieldName.MinetraUser)
                p.MinetraPassword = Text(r, CLS_ProjectInfo.FieldName.MinetraPassword)
                p.MinetraDatabase = Text(r, CLS_ProjectInfo.FieldName.MinetraDatabase)
                p.LicenseObjectId = Text(r, CLS_ProjectInfo.FieldName.LicenseObjectId)
                p.LicenseSerial = Text(r, CLS_ProjectInfo.FieldName.LicenseSerial)
                ' Consecutivo and Exe_Version are set only when present. Otherwise they keep the
                ' defaults of a new CLS_ProjectInfo.
                If Not IsDBNull(r(CLS_ProjectInfo.FieldName.Consecutivo)) Then p.Consecutivo = CInt(r(CLS_ProjectInfo.FieldName.Consecutivo))
                If Not IsDBNull(r(CLS_ProjectInfo.FieldName.ExeVersion)) Then p.Exe_Version = CStr(r(CLS_ProjectInfo.FieldName.ExeVersion))
                Return p
            Catch ex As Exception
                Dim Message As String = String.Format("GetProject: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Reads a column by name and turns DBNull into an empty string. A column name that is not
        ''' in the row throws ArgumentException from the DataRow indexer, and GetProject wraps that
        ''' error.
        ''' </summary>
        Private Shared Function Text(r As DataRow, column As String) As String
            If IsDBNull(r(column)) Then
                Return String.Empty
            End If
            Return CStr(r(column))
        End Function

    End Class
End Namespace
