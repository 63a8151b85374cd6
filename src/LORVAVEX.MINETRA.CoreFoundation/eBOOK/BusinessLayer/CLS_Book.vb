Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Linq
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer


Namespace eBOOK.BusinessLayer


''' <summary>
''' This is the business facade for books. Most members delegate to a CLS_Conf_Bloq data object that
''' shares this instance's connection string.
''' </summary>
Public Class CLS_Book

    Private Property _DataObj As CLS_Conf_Bloq
    Private Property _ConnStr As String

    Sub New()
        ' When the global config is missing, _ConnStr stays Nothing and the data object is built
        ' with it, so ConnectionString has to be set before use.
        If EVRERA.GLOBAL.CONFIG IsNot Nothing Then _ConnStr = EVRERA.GLOBAL.CONFIG.SystemConnectionString
        _DataObj = New CLS_Conf_Bloq(_ConnStr)
    End Sub

    Public Property ConnectionString As String
        Get
            Return _ConnStr
        End Get
        Set(value As String)
            _ConnStr = value
            ' This keeps the data object on the same string. CLS_MAESTRA and CLS_FileAttach are
            ' built per call from the current value, so a change applies to them from the next
            ' call.
            If _DataObj IsNot Nothing Then _DataObj.ConnectionString = _ConnStr
        End Set
    End Property

    Public Function GetBook(BookId As Integer) As CLS_BookInfo
        Return _DataObj.GetBook(BookId)
    End Function

    Public Function GetBook(BookName As String) As CLS_BookInfo
        Return _DataObj.GetBook(BookName)
    End Function

    Public Function Save(BookInfo As CLS_BookInfo) As Integer
        Try
            If BookInfo IsNot Nothing Then
                Dim cBook As CLS_BookInfo = BookInfo
                Dim intIdResult As Integer = 0
                ' Only Id = 0 means a new book; any other value, negative included, goes to
                ' Update.
                If cBook.Id = 0 Then
                    'Es un nuevo registro
                    intIdResult = _DataObj.Insert(BookInfo)
                    ' cBook and BookInfo are the same object, so the new id written here is what
                    ' Return BookInfo.Id hands back. On update the caller's existing Id is
                    ' returned, not the Update result.
                    cBook.Id = intIdResult
                Else
                    intIdResult = _DataObj.Update(BookInfo)
                End If
                Return BookInfo.Id
            Else
                Throw New Exception("LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book.Save(): Es necesario proveer los datos del libro a guardar.")
            End If
        Catch ex As Exception
            ' Callers get a plain Exception whose message is prefixed with the method name; the
            ' caught exception is not attached as the inner exception.
            Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBOOK.CLS_BOOK.Save(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try
    End Function

    Public Function DeleteLogic(BookId As Integer) As Integer
        Return _DataObj.DeleteLogic(BookId)
    End Function

    Public Function GetRelatedFileName(BookId As Integer) As String
        Try
            Dim oFileAttachDO As New CLS_FileAttach With {.ConnectionString = ConnectionString}
            Dim oFiltro As New CLS_FileAttachInfo
            Dim oResult As List(Of CLS_FileAttachInfo)
            oFiltro.ProgramSec = "eBook"
            oFiltro.IdSec = BookId
            ' Attachments are matched on ProgramSec "eBook" and IdSec equal to the book id.
            oResult = oFileAttachDO.SimpleHelpFindBy(oFiltro)
            If oResult IsNot Nothing AndAlso oResult.Count > 0 Then
                ' Only the first attachment is used, and the directory part of its stored path is
                ' dropped.
                Return System.IO.Path.GetFileName(oResult(0).FileName)
            End If
            Return String.Empty
        Catch ex As Exception
            Dim strError As String = String.Format("CoreFoundation.eBook.BusinessLayer.CLS_Book.GetRelatedFileName(): {0}", ex.Message)
            Console.WriteLine(strError)
            Throw New Exception(strError)
        End Try
    End Function

    ''' <summary>
    ''' Devuelve el tipo de libro a partir del host de un libro. El host de un libro es una tabla maestra de documentos, por lo tanto un libro puede ser
    ''' normal, virtual, de seguimientos mensuales, de módulos
    ''' </summary>
    ''' <param name="BookInfo">info del libro</param>
    ''' <returns>Retorna cadena empty si hubo problemas para obtener el tipo de libro</returns>
    ''' <remarks></remarks>
    Public Function GetBookType(BookInfo As CLS_BookInfo) As String
        ' The checks run in this order and each match overwrites the one before, so the last true
        ' flag wins: MOD over MON over ENC_VIRT over INT_WS over INT_BOOK over XLS_BOOK over
        ' ENC_NORM. A book flagged both as Excel and as virtual comes out as "ENC_VIRT". A Nothing
        ' BookInfo fails on the first flag and returns String.Empty.
        Try
            Dim strType As String = "ENC_NORM" 'Por defecto, el tipo más importante
            With BookInfo
                'Primer paso, verificar si es libro de excel
                If BookInfo.IsExcelBook Then
                    strType = "XLS_BOOK"
                End If
                If BookInfo.IsInternalBook Then
                    strType = "INT_BOOK"
                End If
                If BookInfo.IsWorkSpace Then
                    strType = "INT_WS"
                End If
                If BookInfo.IsVirtualBook Then
                    strType = "ENC_VIRT"
                End If
                If BookInfo.isMonthlyBook Then
                    strType = "MON"
                End If
                If BookInfo.IsForModule Then
                    strType = "MOD"
                End If
                Return strType
            End With
        Catch ex As Exception
            Console.WriteLine("LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book.IsExcelBook(): " & ex.TargetSite.Name & ": " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Crea las tablas de un libro, en este instante se crean los libros normales
    ''' </summary>
    ''' <param name="BookInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateNormalBookTables(BookInfo As CLS_BookInfo) As Integer
        Try
            If BookInfo IsNot Nothing Then
                'Verificar que BookInfo tenga id asignado
                With BookInfo
                    ' This needs a saved book, because Save assigns the Id; CreateBook calls Save
                    ' first for that reason.
                    If .Id > 0 Then
                        ' IIf evaluates both branches, so the default name is formatted even when
                        ' a name is set. For Id 42 with blank names the tables are ENC_42 and
                        ' DET_42.
                        Dim strTableHead As String = IIf(Not String.IsNullOrEmpty(.HeaderTableName), .HeaderTableName, String.Format("ENC_{0}", .Id))
                        Dim StrTableDet As String = IIf(Not String.IsNullOrEmpty(.DetailTableName), .DetailTableName, String.Format("DET_{0}", .Id))
                        Dim oDO As New CLS_MAESTRA() With {.ConnectionString = _ConnStr}
                        ' The header is created before the detail, and the detail is only tried
                        ' when the header result is zero or more. A failed detail step does not
                        ' remove the header table made just before.
                        Dim intResult As Integer = oDO.CreateTabEnc(strTableHead, .TemplateId)
                        If intResult >= 0 Then
                            intResult = oDO.CreateTabDet(StrTableDet, .TemplateId)
                            If intResult >= 0 Then
                                Return intResult
                            Else
                                Throw New Exception("No se pudo crear tabla detalle")
                            End If
                        Else
                            'La tabla ya en teoría debe existir
                            Throw New Exception("No se pudo crear tabla encabezado")
                        End If
                    Else
                        Throw New Exception("El libro de pasarles un id, o los nombre de tablas para crearlo")
                    End If
                End With
            Else
                Throw New Exception("Para crear un libro es necesario proveer la información en BookInfo")
            End If
        Catch ex As Exception
            Dim strError As String = String.Format("CFWK.eBook.BusinessLayer.CLS_Book.CreateNormalBookTables():{0}", ex.Message)
            Console.WriteLine(strError)
            Throw New Exception(strError)
        End Try

    End Function

    Public Function CreateBookTablesOnlyFixedFields(BookId As Integer) As Boolean
        Dim objDO As New DataLayer.CLS_MAESTRA With {.ConnectionString = _ConnStr}
        Return objDO.CreateBookTablesOnlyFixedFields(BookId)
    End Function

    Public Function GetLastAssignedDocumentNumber(BookId As Integer) As Integer
        ' The shared data-layer method gets only the id; this instance's ConnectionString is not
        ' passed to it.
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookId)
    End Function

    Public Function GetLastAssignedDocumentNumber(BookName As String) As Integer
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookName)
    End Function


    Public Function ChkifBookExists(BookName As String) As Boolean
        ' An id of zero or less counts as not existing.
        Return _DataObj.GetBookId(BookName) > 0
    End Function

    Public Function GetBookName(BookId As Integer) As String
        Dim strResult As String = String.Empty
        Try
            Dim oBooks As List(Of CLS_BookInfo)
            Dim oFiltro As New CLS_BookInfo
            oFiltro.Id = BookId
            oBooks = _DataObj.SimpleHelp_FindBy(oFiltro)
            If oBooks IsNot Nothing Then
                ' Only the first row is used. A first row whose Id is not above zero yields
                ' String.Empty, as does an empty result.
                If oBooks.Count > 0 AndAlso oBooks(0).Id > 0 Then strResult = oBooks(0).Name
            End If
        Catch ex As Exception
            Dim strMsg As String = String.Format("CoreFoundation.eBook.BusinessLayer.CLS_BooK.GetBookName(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try
        Return strResult
    End Function

    Public Function GetFixedFields(Tiposec As String) As CLS_Template_Field_Collection
        Dim oResult As CLS_Template_Field_Collection = Nothing

        Try
            ' Only "E" returns fields; any other value, Nothing included, returns Nothing rather
            ' than an empty collection.
            If Tiposec = "E" Then
                oResult = New CLS_Template_Field_Collection
                Dim oField As New CLS_Template_Fields
                oField.Description = "Folio"
                oField.FieldName = "FOLIO"
                oField.FieldType = "INT"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Nombre"
                oField.FieldName = "NOMBRE"
                oField.FieldType = "CHAR"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Tabla Documentos"
                oField.FieldName = "TABLE_DOC"
                oField.FieldType = "CHAR"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Estatus"
                oField.FieldName = "ESTATUS"
                oField.FieldType = "CHAR"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Usuario Creación"
                oField.FieldName = "CREACION_USUARIO"
                oField.FieldType = "CHAR"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Usuario Modificación"
                oField.FieldName = "MODIFICACION_USUARIO"
                oField.FieldType = "INT"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Fecha Creación"
                oField.FieldName = "CREACION_FECHA"
                oField.FieldType = "INT"
                oField.SectionType = "E"
                oResult.Add(oField)
                oField = New CLS_Template_Fields
                oField.Description = "Fecha Modificación"
                oField.FieldName = "MODIFICACION_FECHA"
                oField.FieldType = "INT"
                oField.SectionType = "E"
                oResult.Add(oField)

                oField = New CLS_Template_Fields
                oField.Description = "S.O.C"
                oField.FieldName = "TABLA_SOC"
                oField.FieldType = "INT"
                oField.SectionType = "E"
                oResult.Add(oField)

            End If
            Return oResult
        Catch ex As Exception
            Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book.GetFixedFields(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try

    End Function

    Public Function SimpleHelp_FindBy(Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return _DataObj.SimpleHelp_FindBy(Book)
    End Function

    Public Function FindBy(Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return _DataObj.FindBy(Book)
    End Function

    Public Function GetBookId(TableName As String) As Integer
        Dim Do_Books As New DataLayer.CLS_MAESTRA With {.ConnectionString = _ConnStr}
        Return Do_Books.GetBookIdbyTableName(TableName)
    End Function

    Public Function GetId(BookName As String) As Integer
        Return _DataObj.GetBookId(BookName)
    End Function

    Public Function GetBookSimpleReport() As DataTable
        Return _DataObj.GetBookSimpleReport()
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return _DataObj.GetSimpleHelpTable(String.Empty)
    End Function

    Public Function GetSimpleHelpTable(ConnectionString As String) As DataTable
        Return _DataObj.GetSimpleHelpTable(ConnectionString)
    End Function

    Public Function GetSimpleHelpTable(TemplateId As Integer) As DataTable
        Return _DataObj.GetSimpleHelpTable(TemplateId)
    End Function

    ''' <summary>
    ''' Método que crea un libro con sus propiedades Partida, Nombre, Frase, Observaciones y la plantilla de campos
    ''' </summary>
    ''' <param name="Book">Objeto que contiene las propiedades Partida, Nombre, Frase, Observaciones.</param>
    ''' <param name="Template">Objeto de de  llamdo "plantilla de campos" </param>
    ''' <param name="BookCreated">Opcional, indica si el libro ya estaba creado y validaciones no necesitan ser repetidas.</param>
    ''' <returns>Retorna el Id del libro.</returns>
    ''' <remarks></remarks>
    Public Function VerifyBookStruct(Book As CLS_BookInfo, Template As CLS_Template, ByRef BookCreated As Boolean) As Integer
        Try
            'Verificamos que Book contenga data
            BookCreated = False
            ' This needs a Book with a non-blank Name and a Template with at least one field;
            ' otherwise it throws and BookCreated stays False. A Nothing Name throws here and the
            ' Catch wraps it.
            If Book IsNot Nothing AndAlso Book.Name.Trim <> String.Empty AndAlso Template IsNot Nothing AndAlso Template.Fields IsNot Nothing AndAlso Template.Fields.Count > 0 Then
                'Verificar si el BookName ya existe
                Dim intBookId As Integer = _DataObj.GetBookId(Book.Name)
                ' Zero or negative means there is no book with that name. BookCreated is set to
                ' True before CreateBook runs, so it stays True if CreateBook then throws.
                If intBookId <= 0 Then
                    'La partida de libros no existe, crearla
                    'Si no se encuentra el libro, se prepara el libro para ser creado
                    BookCreated = True
                    'Creamos el libro con su plantilla de campos
                    Return CreateBook(New CLS_BookStructure("NewBook", Book, String.Empty, Template))
                Else
                    BookCreated = False

                    ' The book is reloaded from storage, and only ModuleName, MandatoryProcess and
                    ' MandatoryParameters are taken from the caller's Book; its other values do
                    ' not reach the saved record.
                    Dim oBook As CLS_BookInfo = Me._DataObj.GetBook(intBookId)

                    '------------------- Actualizar libro con nuevas características ------------------
                    'Inicio copia
                    oBook.ModuleName = Book.ModuleName
                    oBook.MandatoryProcess = Book.MandatoryProcess
                    oBook.MandatoryParameters = Book.MandatoryParameters
                    'Fin copia
                    '------------------------------------------------------------------------------------------
                    'se actualiza el libro en su acceso de autorización
                    Try
                        ' The book is saved back to this instance's database, where it was read.
                        Dim o As New CLS_Book With {.ConnectionString = _ConnStr}

                        o.Save(oBook)
                    Catch ex As Exception
                    End Try

                    'Si el libro ya existe, revisar la plantilla de campos, si es el mismo, no hacer nada, si hay cambios, procesarlos.
                    If oBook.TemplateId > 0 Then Template.VerifyTemplateStruct(_ConnStr, Nothing, True)
                    Return intBookId
                End If
            Else
                Throw New Exception("LORVAVEX.MINETRA.CoreFoundation.eBook.eBOOK_Definitions.VerifyBookStruct():Se requiere de un libro (BookName y Description) para crears.")
            End If
        Catch ex As Exception
            Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBook.eBOOK_Definitions.VerifyBookStruct(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try
    End Function

    ''' <summary>
    ''' Override con sobrecarga BookStructure
    ''' </summary>
    ''' <param name="BookStruct">Objeto de tipo BookStructure a crear.</param>
    ''' <param name="BookCreated">Bandera que indica si el libro fue creado en la llamada.</param>
    ''' <returns>Retorna el Id del libro.</returns>
    ''' <remarks></remarks>
    Public Function VerifyBookStruct(BookStruct As CLS_BookStructure, ByRef BookCreated As Boolean) As Integer
        ' A Nothing BookStruct throws here, outside any Try, so that exception is not wrapped.
        Return VerifyBookStruct(BookStruct.Book, BookStruct.Template, BookCreated)
    End Function

    ''' <summary>
    ''' Crear un libro en base a la estructura Book y Template
    ''' </summary>
    ''' <param name="BookStruct"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateBook(BookStruct As CLS_BookStructure) As Integer
        ' These steps depend on each other in this order. The template is resolved first to get
        ' its id. Save needs that TemplateId and assigns the book Id. CreateNormalBookTables needs
        ' both the Id and the TemplateId. The default helps are looked up by book name last.
        Try
            'Verificar que el Book contenga nombre
            If BookStruct IsNot Nothing AndAlso BookStruct.Book.Name IsNot Nothing AndAlso BookStruct.Book.Name.Trim <> String.Empty Then
                Dim blnTemplateCreated As Boolean   'Indica si el objeto BookStruct tenía que crear campos nuevos (true) o no (false)
                'Verificar que el template exista, en caso de no, al verificar las estructura se crean lo campos
                Dim intTemplateId As Integer = BookStruct.Template.VerifyTemplateStruct(_ConnStr, blnTemplateCreated)
                ' This is set before Save so the template id is stored with the book and read
                ' again when the tables are created.
                BookStruct.Book.TemplateId = intTemplateId
                'Una vez creado el template, hay que guardar el libro
                Dim intBookId As Integer = Save(BookStruct.Book)
                'Crear las tablas para el libro (ENC_ND, DET_ND)
                CreateNormalBookTables(BookStruct.Book)
                'Verificar si se cuenta con SimpleHelps por defecto, esta función difiere para cada libro, por eso la sobrecarga debe ser 
                'implementada en los libros que lo necesiten
                VerifyDefaultBookHelps(BookStruct.Book.Name)
                Return intBookId
            Else
                Throw New Exception("LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book.CreateBook(): La información a utilizar no contiene datos.")
            End If
        Catch ex As Exception
            Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book.CreateBook(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try
    End Function

    Public Sub VerifyDefaultBookHelps(BookName As String)
        Try
            'Cargar los objetos que se hereden de CLS_BaseDefaultBook para este libro

            'Iterar los objeto y buscar el que tenga por nombre el mismo que le libro pasado
            Dim oTypeArray() As Type = Assembly.GetExecutingAssembly().GetExportedTypes
            If oTypeArray IsNot Nothing AndAlso oTypeArray.Length > 0 Then
                For Each oTypeLoop As Type In oTypeArray
                    ' Only direct subclasses match, because BaseType is compared; a class deriving
                    ' from a subclass of CLS_BaseDefaultBook is skipped.
                    If GetType(DefaultBooks.CLS_BaseDefaultBook).Equals(oTypeLoop.BaseType) Then
                        'Si un elemento se hereda de CLS_BaseDefaultBook
                        Dim oNewObject = Assembly.GetExecutingAssembly.CreateInstance(oTypeLoop.FullName)
                        ' Both sides are trimmed and upper-cased, so " Libro " matches "LIBRO".
                        ' Every matching type runs its helps, not only the first.
                        If oNewObject.GetName().Trim.ToUpper = BookName.Trim.ToUpper Then
                            'Si el nombre de tipo de objeto coincide con el nombre del libro, entonces, este es el libro y el objeto de los ayudas a realizar
                            oNewObject.CreateDefaultHelps()
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Dim strMsg As String = String.Format("LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book.VerifyDefaultBookHelps(): {0}", ex.Message)
            Console.WriteLine(strMsg)
            Throw New Exception(strMsg)
        End Try
    End Sub

    Public Function DocumentExistsInBook(BookId As Integer, DocumentId As Integer) As Boolean
        ' As with the document number lookups, this instance's ConnectionString is not passed to
        ' the shared data-layer method.
        Return DataLayer.CLS_Book.DocumentExistsInBook(BookId, DocumentId)
    End Function

    Public Function GetNumDocFromFilter(BookId As Integer, FilterString As String) As Integer
        Return _DataObj.GetNumDocFromFilter(BookId, FilterString)
    End Function

    ''' <summary>
    ''' El libro pudo tener configurado una caracterísica diferente a los libros que se crearon siempre, en este momento hay 2 opciones:
    ''' 1. Los libros que se crean internamente del Sistema (Nativos)
    ''' 2. Los que se crean dentro de otros proyectos (Externos)
    ''' Si el libro es de tipo 2, la información de este libro se encuentra en el metadata de los libros de otro proyecto, por lo 
    ''' tanto en el resto de métodos e interfaces de WEB y Escritorios, se formará el nombre del libro de la siguiente forma:
    ''' PROYECTO_XYZ.NOMBRE_DE_LIBRO_XYZ
    ''' De esta manera objetos como Ubicaciones, Explorador de libros, Visor de documentos, etc. pueden invocar métods de procesamiento para 
    ''' libros extranos tanto en la UI como es capa de negocios. Esta función es la que se encargará de verificar si el nombre de libro cumple
    ''' con la condición mencioada, obtener los datos de conexión al proyecto del libro, instanciar la capa de acceso a datos del flujo de eBook
    ''' y devolver la información del libro; además de la cadena de conexión.
    ''' </summary>
    ''' <param name="BookInfo">Por Referencia. Esta función validará el nombre del libro y obtendrá la información completa del libro</param>
    ''' <param name="OriginalConnectionString">Por Referencia. Regresa la cadena de conexión del proyecto que crera el libro</param>
    ''' <returns>True si el libro si requirió obtener la info del proyecto original, false para indicar que el libro esta en su proyecto de origen</returns>
    Public Function CheckAndGetExternalBookData(ByRef BookInfo As CLS_BookInfo, ByRef OriginalConnectionString As String) As Boolean
        Dim blnIsExternal As Boolean = False

        Try
            'Los libros del corp no tienen restricciones
            'Si se pasó libro
            If BookInfo IsNot Nothing AndAlso BookInfo.projectId <> 0 Then
                'cargamos el proyecto interno
                Dim ProjectBAL As New Chk_Net.BusinessLayer.CLS_Project

                Dim Project As CHK_NET.EntityObjects.CLS_ProjectInfo = Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId)

                'get connection string
                Dim conexion As Object = ProjectBAL.GetConnectionStringsObject(Project)
                ' This is set before the book lookup, so the caller gets the project's connection
                ' string even if the lookup that follows throws. The connection object is late
                ' bound, so it only needs a ConnectionString member.
                OriginalConnectionString = conexion.ConnectionString

                'Ahora consultamos el eBook.CLS_BOOK con el nombre del libro sin el pref
                Dim eBook As New CLS_Book With {.ConnectionString = OriginalConnectionString}
                ' Split keeps at most two parts, so only the text before the first dot is dropped:
                ' "PROY.LIBRO" gives "LIBRO" and "PROY.LIBRO.X" gives "LIBRO.X". A name with no
                ' dot has no second part and throws, and the Catch wraps that exception.
                Dim tmpBookName = BookInfo.Name.Split(New Char() {"."}, 2, StringSplitOptions.RemoveEmptyEntries)(1)
                ' BookInfo is replaced by the record read from the project's database; the object
                ' the caller passed in is not changed.
                BookInfo = eBook.GetBook(tmpBookName)

                blnIsExternal = True
            End If

            Return blnIsExternal

        Catch ex As Exception
            Throw New Exception(String.Format("LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book.CheckAndGetExternalBookData(): {0}", ex.Message))
        End Try
    End Function

    Public Function CheckAndGetExternalBookData(ByRef BookInfo As CLS_BookInfo, ByRef OriginalConnectionString As String, MinetraCorpConection As String) As Boolean
        Dim blnIsExternal As Boolean = False

        Try
            'Los libros del corp no tienen restricciones
            'Si se pasó libro
            If BookInfo IsNot Nothing AndAlso BookInfo.projectId <> 0 Then
                'cargamos el proyecto interno
                Dim ProjectBAL As New Chk_Net.BusinessLayer.CLS_Project

                ' This is the same as the two-argument overload, except that the project record is
                ' read through the given corporate connection string.
                Dim Project As CHK_NET.EntityObjects.CLS_ProjectInfo = Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId, MinetraCorpConection)
                'de ahí sacas conexión
                Dim conexion As Object = ProjectBAL.GetConnectionStringsObject(Project)
                OriginalConnectionString = conexion.ConnectionString

                'Ahora consultamos el eBook.CLS_BOOK con el nombre del libro sin el pref
                Dim eBook As New CLS_Book With {.ConnectionString = OriginalConnectionString}
                Dim tmpBookName = BookInfo.Name.Split(New Char() {"."}, 2, StringSplitOptions.RemoveEmptyEntries)(1)
                BookInfo = eBook.GetBook(tmpBookName)

                blnIsExternal = True
            End If

            Return blnIsExternal

        Catch ex As Exception
            Throw New Exception(String.Format("LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book.CheckAndGetExternalBookData(): {0}", ex.Message))
        End Try
    End Function


End Class

End Namespace
