Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
    ''' <summary>
    ''' Files attached to records (table FILE_ATTACH, columns named as the CLS_FileAttachInfo properties).
    ''' </summary>
    Public Class CLS_FileAttach

        ''' <summary>
        ''' Must be set before SimpleHelpFindBy is called, since the class has no constructor that
        ''' takes it.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' Attachments matching the filter's set ProgramSec and IdSec, without their file data, in Id order.
        ''' </summary>
        Public Function SimpleHelpFindBy(Filter As CLS_FileAttachInfo) As List(Of CLS_FileAttachInfo)
            Dim conditions As New List(Of String)
            Dim parameters As New List(Of SqlParameter)
            ' An empty or Nothing ProgramSec and an IdSec of 0 both mean no condition. With
            ' neither set, every attachment is listed.
            If Not String.IsNullOrEmpty(Filter.ProgramSec) Then conditions.Add("ProgramSec = @ProgramSec") : parameters.Add(New SqlParameter("@ProgramSec", Filter.ProgramSec))
            If Filter.IdSec <> 0 Then conditions.Add("IdSec = @IdSec") : parameters.Add(New SqlParameter("@IdSec", Filter.IdSec))
            ' Only the descriptive columns are selected, so the returned objects carry no file
            ' content.
            Dim sql As String = "SELECT Id, FileName, FileSize, AttachDate, ContentType, ProgramSec, IdSec FROM FILE_ATTACH"
            If conditions.Count > 0 Then sql &= " WHERE " & String.Join(" AND ", conditions)
            Dim result As New List(Of CLS_FileAttachInfo)
            For Each row As DataRow In SqlHelper.ExecuteDatatable(sql & " ORDER BY Id", ConnectionString, parameters.ToArray()).Rows
                Dim info As New CLS_FileAttachInfo With {.Id = CInt(row("Id")), .FileName = row("FileName").ToString(), .ContentType = row("ContentType").ToString(),
                                                         .ProgramSec = row("ProgramSec").ToString(), .IdSec = CInt(row("IdSec"))}
                ' FileSize and AttachDate may be DBNull; the property then keeps its default
                ' value. The other columns have no DBNull check here.
                If Not IsDBNull(row("FileSize")) Then info.FileSize = CInt(row("FileSize"))
                If Not IsDBNull(row("AttachDate")) Then info.AttachDate = CDate(row("AttachDate"))
                result.Add(info)
            Next
            Return result
        End Function

    End Class
End Namespace
