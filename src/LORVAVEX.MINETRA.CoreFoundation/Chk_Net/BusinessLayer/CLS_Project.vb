Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Chk_Net.BusinessLayer
    ''' <summary>
    ''' Builds the connection of a project's eBook database from its record.
    ''' </summary>
    Public Class CLS_Project

        ''' <summary>
        ''' A SqlConnectionStringBuilder on the project's eBook server, database and login; its ConnectionString is the
        ''' connection string.
        ''' </summary>
        Public Function GetConnectionStringsObject(Project As CLS_ProjectInfo) As Object
            Dim builder As New SqlConnectionStringBuilder()
            builder.DataSource = Project.EbookServer
            builder.InitialCatalog = Project.EbookDatabase
            builder.UserID = Project.EbookUser
            builder.Password = Project.EbookPassword
            Return builder
        End Function

    End Class
End Namespace
