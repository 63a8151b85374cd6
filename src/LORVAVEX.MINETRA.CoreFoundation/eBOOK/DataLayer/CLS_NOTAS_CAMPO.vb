Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.DataLayer
    ''' <summary>
    ''' A note on one field of a book document (table NOTAS_CAMPO), read and written through [GLOBAL].CONFIG.SystemConnectionString.
    ''' </summary>
    Public Class CLS_NOTAS_CAMPO

        Public Property Id As Integer
        Public Property Cve_Bloq As Integer
        Public Property Num_Doc As Integer
        Public Property Campo As String
        Public Property Tipo_Sec As String
        Public Property Renglon As Integer
        Public Property Nota As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Loads the note with this Id; when there is none, Id stays 0.
        ''' </summary>
        Public Sub New(Id As Integer)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM NOTAS_CAMPO WHERE Id = @Id", [GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@Id", Id))
            If dt.Rows.Count > 0 Then Read(dt.Rows(0), Me)
        End Sub

        ''' <summary>
        ''' Stores a new note, sets its Id and returns it.
        ''' </summary>
        Public Function Insert() As Integer
            Id = CInt(SqlHelper.ExecuteScalar("INSERT INTO NOTAS_CAMPO (Cve_Bloq, Num_Doc, Campo, Tipo_Sec, Renglon, Nota) " &
                                              "VALUES (@Cve_Bloq, @Num_Doc, @Campo, @Tipo_Sec, @Renglon, @Nota); SELECT SCOPE_IDENTITY()",
                                              [GLOBAL].CONFIG.SystemConnectionString, Parameters()))
            Return Id
        End Function

        ''' <summary>
        ''' Rewrites the note with this Id; returns the rows changed.
        ''' </summary>
        Public Function Update() As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE NOTAS_CAMPO SET Cve_Bloq = @Cve_Bloq, Num_Doc = @Num_Doc, Campo = @Campo, Tipo_Sec = @Tipo_Sec, " &
                                             "Renglon = @Renglon, Nota = @Nota WHERE Id = @Id", [GLOBAL].CONFIG.SystemConnectionString, Parameters())
        End Function

        ''' <summary>
        ''' Notes matching the filter's non-zero numbers and non-empty texts, in Id order.
        ''' </summary>
        Public Shared Function findBy(Filter As CLS_NOTAS_CAMPO) As CLS_NOTAS_CAMPO()
            Dim used = Filter.Parameters().Where(Function(p) Not (IsDBNull(p.Value) OrElse p.Value.Equals(0) OrElse p.Value.Equals(String.Empty))).ToArray()
            Dim sql As String = "SELECT * FROM NOTAS_CAMPO"
            If used.Length > 0 Then sql &= " WHERE " & String.Join(" AND ", used.Select(Function(p) p.ParameterName.Substring(1) & " = " & p.ParameterName))
            Dim result As New List(Of CLS_NOTAS_CAMPO)
            For Each row As DataRow In SqlHelper.ExecuteDatatable(sql & " ORDER BY Id", [GLOBAL].CONFIG.SystemConnectionString, used).Rows
                result.Add(Read(row, New CLS_NOTAS_CAMPO))
            Next
            Return result.ToArray()
        End Function

        Private Function Parameters() As SqlParameter()
            Return {New SqlParameter("@Id", Id), New SqlParameter("@Cve_Bloq", Cve_Bloq), New SqlParameter("@Num_Doc", Num_Doc),
                    New SqlParameter("@Campo", If(Campo, CObj(DBNull.Value))), New SqlParameter("@Tipo_Sec", If(Tipo_Sec, CObj(DBNull.Value))),
                    New SqlParameter("@Renglon", Renglon), New SqlParameter("@Nota", If(Nota, CObj(DBNull.Value)))}
        End Function

        Private Shared Function Read(Row As DataRow, Note As CLS_NOTAS_CAMPO) As CLS_NOTAS_CAMPO
            Note.Id = CInt(Row("Id"))
            Note.Cve_Bloq = CInt(Row("Cve_Bloq"))
            Note.Num_Doc = CInt(Row("Num_Doc"))
            Note.Campo = Row("Campo").ToString()
            Note.Tipo_Sec = Row("Tipo_Sec").ToString()
            Note.Renglon = CInt(Row("Renglon"))
            Note.Nota = Row("Nota").ToString()
            Return Note
        End Function

    End Class
End Namespace
