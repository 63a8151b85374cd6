Imports System.Data.SqlClient
Imports System.Reflection
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer
    ''' <summary>
    ''' Books (table CONF_BLOQ, one column per CLS_BookInfo property, named as the property).
    ''' </summary>
    Public Class CLS_Conf_Bloq

        Public Property ConnectionString As String

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ' The stored properties of CLS_BookInfo; Id is the identity column.
        Private Shared ReadOnly BookProperties As PropertyInfo() =
            GetType(CLS_BookInfo).GetProperties().Where(Function(p) p.CanRead AndAlso p.CanWrite).ToArray()

        ''' <summary>
        ''' The book with this Id; Nothing when there is none.
        ''' </summary>
        Public Function GetBook(BookId As Integer) As CLS_BookInfo
            Return ReadBooks(SqlHelper.ExecuteDatatable("SELECT * FROM CONF_BLOQ WHERE Id = @Id", ConnectionString,
                                                        New SqlParameter("@Id", BookId))).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The active book with this name; Nothing when there is none.
        ''' </summary>
        Public Function GetBook(BookName As String) As CLS_BookInfo
            Return ReadBooks(SqlHelper.ExecuteDatatable("SELECT * FROM CONF_BLOQ WHERE Name = @Name AND Status = @Status", ConnectionString,
                                                        New SqlParameter("@Name", BookName), New SqlParameter("@Status", CInt(CLS_BookInfo.eStatus.Active)))).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Stores a new book and returns its new Id.
        ''' </summary>
        Public Function Insert(Book As CLS_BookInfo) As Integer
            Dim columns = BookProperties.Where(Function(p) p.Name <> "Id").ToArray()
            Dim sql As String = String.Format("INSERT INTO CONF_BLOQ ({0}) VALUES ({1}); SELECT SCOPE_IDENTITY()",
                                              String.Join(", ", columns.Select(Function(p) p.Name)),
                                              String.Join(", ", columns.Select(Function(p) "@" & p.Name)))
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString, Parameters(Book, columns)))
        End Function

        ''' <summary>
        ''' Rewrites the book with the same Id; returns the rows changed.
        ''' </summary>
        Public Function Update(Book As CLS_BookInfo) As Integer
            Dim sql As String = String.Format("UPDATE CONF_BLOQ SET {0} WHERE Id = @Id",
                                              String.Join(", ", BookProperties.Where(Function(p) p.Name <> "Id").Select(Function(p) p.Name & " = @" & p.Name)))
            Return SqlHelper.ExecuteNonQuery(sql, ConnectionString, Parameters(Book, BookProperties))
        End Function

        ''' <summary>
        ''' Marks the book inactive; returns the rows changed.
        ''' </summary>
        Public Function DeleteLogic(BookId As Integer) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE CONF_BLOQ SET Status = @Status WHERE Id = @Id", ConnectionString,
                                             New SqlParameter("@Status", CInt(CLS_BookInfo.eStatus.Inactive)), New SqlParameter("@Id", BookId))
        End Function

        ''' <summary>
        ''' Id of the active book with this name, 0 when there is none.
        ''' </summary>
        Public Function GetBookId(BookName As String) As Integer
            Dim result As Object = SqlHelper.ExecuteScalar("SELECT Id FROM CONF_BLOQ WHERE Name = @Name AND Status = @Status", ConnectionString,
                                                           New SqlParameter("@Name", BookName), New SqlParameter("@Status", CInt(CLS_BookInfo.eStatus.Active)))
            If result Is Nothing OrElse IsDBNull(result) Then Return 0
            Return CInt(result)
        End Function

        ''' <summary>
        ''' Books matching the filter's properties that differ from a new CLS_BookInfo, with Id, Name and Description only.
        ''' </summary>
        Public Function SimpleHelp_FindBy(Book As CLS_BookInfo) As List(Of CLS_BookInfo)
            Return FindBooks("Id, Name, Description", Book)
        End Function

        ''' <summary>
        ''' Books matching the filter's properties that differ from a new CLS_BookInfo.
        ''' </summary>
        Public Function FindBy(Book As CLS_BookInfo) As List(Of CLS_BookInfo)
            Return FindBooks("*", Book)
        End Function

        Public Function GetBookSimpleReport() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, Name, Description, TemplateId, CreateDate, LastUser, Status FROM CONF_BLOQ ORDER BY Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Id, Name and Description of the active books, read through the given connection string (this object's when blank).
        ''' </summary>
        Public Function GetSimpleHelpTable(ConnectionString As String) As DataTable
            If String.IsNullOrEmpty(ConnectionString) Then ConnectionString = Me.ConnectionString
            Return SqlHelper.ExecuteDatatable("SELECT Id, Name, Description FROM CONF_BLOQ WHERE Status = @Status ORDER BY Name", ConnectionString,
                                              New SqlParameter("@Status", CInt(CLS_BookInfo.eStatus.Active)))
        End Function

        ''' <summary>
        ''' Id, Name and Description of the active books built on the template.
        ''' </summary>
        Public Function GetSimpleHelpTable(TemplateId As Integer) As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, Name, Description FROM CONF_BLOQ WHERE Status = @Status AND TemplateId = @TemplateId ORDER BY Name", ConnectionString,
                                              New SqlParameter("@Status", CInt(CLS_BookInfo.eStatus.Active)), New SqlParameter("@TemplateId", TemplateId))
        End Function

        ''' <summary>
        ''' The first document number (NUM_DOC) of the book's header table meeting the filter (a SQL condition), 0 when none does.
        ''' </summary>
        Public Function GetNumDocFromFilter(BookId As Integer, FilterString As String) As Integer
            Dim sql As String = String.Format("SELECT TOP(1) NUM_DOC FROM [{0}]", CLS_MAESTRA.HeaderTable(GetBook(BookId)).Replace("]", "]]"))
            If Not String.IsNullOrEmpty(FilterString) AndAlso FilterString.Trim <> String.Empty Then sql &= " WHERE " & FilterString
            Dim result As Object = SqlHelper.ExecuteScalar(sql & " ORDER BY NUM_DOC", ConnectionString)
            If result Is Nothing OrElse IsDBNull(result) Then Return 0
            Return CInt(result)
        End Function

        Private Function FindBooks(Columns As String, Book As CLS_BookInfo) As List(Of CLS_BookInfo)
            Dim blank As New CLS_BookInfo
            Dim filter = BookProperties.Where(Function(p) Not Object.Equals(p.GetValue(Book), p.GetValue(blank))).ToArray()
            Dim sql As String = "SELECT " & Columns & " FROM CONF_BLOQ"
            If filter.Length > 0 Then sql &= " WHERE " & String.Join(" AND ", filter.Select(Function(p) p.Name & " = @" & p.Name))
            Return ReadBooks(SqlHelper.ExecuteDatatable(sql & " ORDER BY Id", ConnectionString, Parameters(Book, filter)))
        End Function

        Private Shared Function Parameters(Book As CLS_BookInfo, Properties As PropertyInfo()) As SqlParameter()
            Return Properties.Select(Function(p)
                                         Dim value As Object = p.GetValue(Book)
                                         If value Is Nothing Then value = DBNull.Value
                                         If TypeOf value Is [Enum] Then value = CInt(value)
                                         Return New SqlParameter("@" & p.Name, value)
                                     End Function).ToArray()
        End Function

        Private Shared Function ReadBooks(Table As DataTable) As List(Of CLS_BookInfo)
            Dim books As New List(Of CLS_BookInfo)
            For Each row As DataRow In Table.Rows
                Dim book As New CLS_BookInfo
                For Each p As PropertyInfo In BookProperties
                    If Not Table.Columns.Contains(p.Name) OrElse IsDBNull(row(p.Name)) Then Continue For
                    If p.PropertyType.IsEnum Then
                        p.SetValue(book, [Enum].ToObject(p.PropertyType, Convert.ToInt32(row(p.Name))))
                    Else
                        p.SetValue(book, Convert.ChangeType(row(p.Name), p.PropertyType))
                    End If
                Next
                books.Add(book)
            Next
            Return books
        End Function

    End Class
End Namespace
