' Wraps one field note, meaning a note text tied to a book, document number, field name, section
' and detail row, and moves it to and from the CLS_NOTAS_CAMPO data class. Constructing with an Id
' loads the record through Find. Save writes the properties back, updating when Id is positive and
' inserting otherwise. The shared FindBy turns a partly filled instance into a query filter and
' maps the matching rows into new instances. Errors are written to the console rather than raised.
Imports System
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.EVRERA
Namespace eBook.BusinessLayer
Public Class CLS_FIELDNOTES

    ''' <summary>
    ''' Data object created by Find or Save. Each call replaces it, so it reflects only the most
    ''' recent load or save.
    ''' </summary>
    Dim ln_nota As CLS_NOTAS_CAMPO

#Region "CONSTRUCTORES"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Loads the record with this Id. If none is found or loading fails, the properties keep their
    ''' defaults, 0 and String.Empty, and nothing is thrown.
    ''' </summary>
    Public Sub New(ByVal Id As Integer)
        Call Find(Id)
    End Sub

#End Region

#Region "PROPIEDADES"

    Private _Id As Integer
    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _cve_bloq As Integer
    Public Property BookId As Integer
        Get
            Return _cve_bloq
        End Get
        Set(ByVal value As Integer)
            _cve_bloq = value
        End Set
    End Property

    Private _num_doc As Integer
    Public Property NumDoc As Integer
        Get
            Return _num_doc
        End Get
        Set(ByVal value As Integer)
            _num_doc = value
        End Set
    End Property

    ''' <summary>
    ''' The string properties start as String.Empty rather than Nothing. FindBy treats that value as
    ''' "not set" when it builds its filter.
    ''' </summary>
    Private _campo As String = String.Empty
    Public Property FieldName As String
        Get
            Return _campo
        End Get
        Set(ByVal value As String)
            _campo = value
        End Set
    End Property

    Private _seccion As String = String.Empty
    Public Property SectionType As String
        Get
            Return _seccion
        End Get
        Set(ByVal value As String)
            _seccion = value
        End Set
    End Property

    Private _renglon As Integer
    Public Property DetailRow As Integer
        Get
            Return _renglon
        End Get
        Set(ByVal value As Integer)
            _renglon = value
        End Set
    End Property

    Private _texto As String = String.Empty
    Public Property Note As String
        Get
            Return _texto
        End Get
        Set(ByVal value As String)
            _texto = value
        End Set
    End Property

#End Region

#Region "METODOS"

    ''' <summary>
    ''' The data object's fields are copied only when its Id comes back positive, which is taken to
    ''' mean the record exists. A result with Id 0 writes "Not found." and leaves this object
    ''' unchanged.
    ''' </summary>
    Private Sub Find(ByVal Id As Integer)

        Try

            ln_nota = New CLS_NOTAS_CAMPO(Id)

            If ln_nota.Id > 0 Then

                With ln_nota

                    Me.Id = .Id
                    Me.BookId = .Cve_Bloq
                    Me.NumDoc = .Num_Doc
                    Me.FieldName = .Campo
                    Me.SectionType = .Tipo_Sec
                    Me.DetailRow = .Renglon
                    Me.Note = .Nota
                End With
            Else

                Console.Write("Not found.")

            End If

        Catch ex As Exception

            Console.WriteLine("Ocurrio una excepcion al listar  el error y mensage de la siguiente manera: " & ex.TargetSite.Name & ": " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' A positive Id reloads the stored record first, so the new values overwrite it before Update.
    ''' Otherwise a blank data object is filled and inserted. The result of Update or Insert is
    ''' returned as is, and Me.Id is not changed. If an exception is caught, the function ends
    ''' without a Return and yields 0, the Integer default.
    ''' </summary>
    Public Function Save() As Integer
        Try

            If Id > 0 Then
                ln_nota = New CLS_NOTAS_CAMPO(Me.Id)
            Else
                ln_nota = New CLS_NOTAS_CAMPO()
            End If

            With ln_nota

                .Campo = Me.FieldName
                .Cve_Bloq = Me.BookId
                .Nota = Me.Note
                .Num_Doc = Me.NumDoc
                .Renglon = Me.DetailRow
                .Tipo_Sec = Me.SectionType

                If Me.Id > 0 Then
                    Return .Update()
                Else
                    Return .Insert()
                End If

            End With

        Catch ex As Exception
            Console.WriteLine("Ocurrio una excepcion al Salvar ened imag entido error y mensage de la siguiente manera: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when Note is Nothing, when the data layer returns Nothing, or when an
    ''' exception is caught. Otherwise it returns an array, which may be empty.
    ''' </summary>
    Public Shared Function FindBy(ByVal Note As CLS_FIELDNOTES) As CLS_FIELDNOTES()

        Dim oField As CLS_FIELDNOTES
        Dim lst_nt As CLS_NOTAS_CAMPO()
        Dim oMatrix As CLS_FIELDNOTES() = Nothing

        Try

            If Note IsNot Nothing Then

                ' A fresh instance supplies every property's default, and only the properties of
                ' Note that differ from it go into the filter. For example, a Note with BookId 7
                ' and nothing else set gives only Cve_Bloq = 7. A criterion equal to a default,
                ' such as DetailRow 0 or an empty FieldName, cannot be requested this way.
                oField = New CLS_FIELDNOTES
                Dim oFiltro As CLS_NOTAS_CAMPO = New CLS_NOTAS_CAMPO

                With oFiltro

                    If Note.BookId <> oField.BookId Then
                        .Cve_Bloq = Note.BookId
                    End If

                    If Note.DetailRow <> oField.DetailRow Then
                        .Renglon = Note.DetailRow
                    End If

                    If Note.FieldName <> oField.FieldName Then
                        .Campo = Note.FieldName
                    End If

                    If Note.Id <> oField.Id Then
                        .Id = Note.Id
                    End If

                    If Note.Note <> oField.Note Then
                        .Nota = Note.Note
                    End If

                    If Note.NumDoc <> oField.NumDoc Then
                        .Num_Doc = Note.NumDoc
                    End If

                    If Note.SectionType <> oField.SectionType Then
                        .Tipo_Sec = Note.SectionType
                    End If

                    lst_nt = CLS_NOTAS_CAMPO.findBy(oFiltro)

                    If lst_nt IsNot Nothing Then

                        oMatrix = New CLS_FIELDNOTES() {}

                        For i As Integer = 0 To lst_nt.Length - 1

                            If lst_nt(i) IsNot Nothing Then

                                ' Raising the upper bound to the current length grows the array by
                                ' one and keeps the earlier items. Nothing entries are skipped, so
                                ' the result can be shorter than lst_nt.
                                ReDim Preserve oMatrix(oMatrix.Length)

                                oMatrix(oMatrix.Length - 1) = New CLS_FIELDNOTES
                                With oMatrix(oMatrix.Length - 1)
                                    .Id = lst_nt(i).Id
                                    .BookId = lst_nt(i).Cve_Bloq
                                    .DetailRow = lst_nt(i).Renglon
                                    .FieldName = lst_nt(i).Campo
                                    .Note = lst_nt(i).Nota
                                    .NumDoc = lst_nt(i).Num_Doc
                                    .SectionType = lst_nt(i).Tipo_Sec
                                End With

                            End If

                        Next
                        Return oMatrix

                    End If

                End With

            End If

        Catch ex As Exception
            Console.WriteLine("Ocurrio una excepcion al listar  el error y mensage de la siguiente manera: " & ex.TargetSite.Name & ": " & ex.Message)
        End Try
    End Function

#End Region

End Class
End Namespace
