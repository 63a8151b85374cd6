Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.BusinessLayer
    ''' <summary>
    ''' A book template: its name and fields (tables TEMPLATES and TEMPLATE_FIELDS).
    ''' </summary>
    Public Class CLS_Template

        Public Property Name As String
        Public Property Fields As New CLS_Template_Field_Collection

        ''' <summary>
        ''' Finds the template by Name, creating it when missing, and adds the fields it lacks (matched by FieldName,
        ''' ignoring case); with UpdateFields the fields it has take these fields' Description, FieldType, SectionType and
        ''' Length. A field added to a template that already existed becomes a column of the tables of the books built on it
        ''' (CLS_MAESTRA.AddTemplateColumn). TemplateCreated tells whether the template or any field was created. Returns the template's Id.
        ''' </summary>
        Public Function VerifyTemplateStruct(ConnectionString As String, ByRef TemplateCreated As Boolean, Optional UpdateFields As Boolean = False) As Integer
            Try
                TemplateCreated = False
                If Name Is Nothing OrElse Name.Trim = String.Empty Then Throw New Exception("La plantilla requiere un nombre.")
                Dim result As Object = SqlHelper.ExecuteScalar("SELECT Id FROM TEMPLATES WHERE Name = @Name", ConnectionString, New SqlParameter("@Name", Name))
                Dim templateId As Integer
                If result Is Nothing OrElse IsDBNull(result) Then
                    templateId = CInt(SqlHelper.ExecuteScalar("INSERT INTO TEMPLATES (Name) VALUES (@Name); SELECT SCOPE_IDENTITY()", ConnectionString,
                                                              New SqlParameter("@Name", Name)))
                    TemplateCreated = True
                Else
                    templateId = CInt(result)
                End If
                Dim existing = SqlHelper.ExecuteDatatable("SELECT Id, FieldName FROM TEMPLATE_FIELDS WHERE TemplateId = @TemplateId", ConnectionString,
                                                          New SqlParameter("@TemplateId", templateId)).Rows.Cast(Of DataRow)().ToList()
                For Each field As CLS_Template_Fields In Fields
                    Dim row As DataRow = existing.FirstOrDefault(Function(r) String.Compare(CStr(r("FieldName")), field.FieldName, True) = 0)
                    Dim values As SqlParameter() = {New SqlParameter("@TemplateId", templateId), New SqlParameter("@FieldName", field.FieldName),
                                                    New SqlParameter("@Description", field.Description), New SqlParameter("@FieldType", field.FieldType),
                                                    New SqlParameter("@SectionType", CStr(field.SectionType).TrimEnd(ChrW(0))), New SqlParameter("@Length", field.Length)}
                    If row Is Nothing Then
                        SqlHelper.ExecuteNonQuery("INSERT INTO TEMPLATE_FIELDS (TemplateId, FieldName, Description, FieldType, SectionType, Length) " &
                                                  "VALUES (@TemplateId, @FieldName, @Description, @FieldType, @SectionType, @Length)", ConnectionString, values)
                        If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                            Call New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.AddTemplateColumn(templateId, field.FieldName)
                        End If
                        TemplateCreated = True
                    ElseIf UpdateFields Then
                        SqlHelper.ExecuteNonQuery("UPDATE TEMPLATE_FIELDS SET Description = @Description, FieldType = @FieldType, SectionType = @SectionType, " &
                                                  "Length = @Length WHERE Id = @Id", ConnectionString,
                                                  values.Skip(2).Concat({New SqlParameter("@Id", CInt(row("Id")))}).ToArray())
                    End If
                Next
                Return templateId
            Catch ex As Exception
                Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Template.VerifyTemplateStruct(): {0}", ex.Message)
                Console.WriteLine(strMsg)
                Throw New Exception(strMsg)
            End Try
        End Function

    End Class
End Namespace
