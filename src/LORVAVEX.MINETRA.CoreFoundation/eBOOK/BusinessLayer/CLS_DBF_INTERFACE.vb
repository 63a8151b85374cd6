' Queries a DBF table by name and folder path, handing back a DataTable, or Nothing instead of an
' exception when an argument is blank or the query fails.
Option Explicit On


Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

Namespace eBook.BusinessLayer
    Public Class CLS_DBF_INTERFACE
        Public Shared Function getDBFTable(ByVal TableName As String, ByVal Path As String) As DataTable
            Dim ResultTable As DataTable

            Try
                ' Nothing, empty or whitespace-only arguments skip the query; a Path of "  " trims
                ' to empty and returns Nothing.
                If Not TableName Is Nothing AndAlso TableName.Trim <> String.Empty _
                     AndAlso Not Path Is Nothing AndAlso Path.Trim <> String.Empty Then
                    ResultTable = CLS_DBFQUERY.QueryDBF(TableName, Path)
                Else
                    ResultTable = Nothing
                End If

            Catch ex As Exception
                ' Errors only reach the console, so callers must check for Nothing.
                Console.WriteLine("Error in method: " + ex.TargetSite.Name + " due to: " + ex.Message)
                ResultTable = Nothing
            End Try

            Return ResultTable
        End Function

    End Class
End Namespace
