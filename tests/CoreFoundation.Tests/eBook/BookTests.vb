Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports Xunit

Namespace eBook
    ''' <summary>
    ''' Most tests open a new database and keep its connection string to inspect tables through
    ''' SqlHelper. The CLS_Book created afterwards writes to that same database.
    ''' </summary>
    Public Class BookTests

        ' A template with fields given as "NAME TYPE SECTION", e.g. "CLIENTE CHAR E".
        Private Shared Function NewTemplate(Name As String, ParamArray Fields As String()) As CLS_Template
            Dim template As New CLS_Template With {.Name = Name}
            For Each f In Fields
                ' The description is split on single spaces, so names, types and sections can't
                ' contain a space. A template given no descriptions has no fields, and each
                ' field's Description repeats its name.
                Dim parts = f.Split(" "c)
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = parts(1), .SectionType = parts(2)})
            Next
            Return template
        End Function

        Private Shared Function Columns(Sql As String, cs As String) As String()
            ' Returns the column names in table order, taken from the result's columns, so an
            ' empty table still yields them.
            Return SqlHelper.ExecuteDatatable(Sql, cs).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()
        End Function

        <Fact>
        Public Sub CreateBook_SavesTemplateAndBookAndCreatesItsTables()
            Dim cs = StandInDatabase.NewDatabase()
            Dim books As New CLS_Book

            ' The book and its template travel in a CLS_BookStructure together with "NewBook" and
            ' an empty string. CreateBook returns the new book's id.
            Dim id = books.CreateBook(New CLS_BookStructure("NewBook", New CLS_BookInfo With {.Name = "VENTAS"}, String.Empty,
                                                            NewTemplate("Ventas", "CLIENTE CHAR E", "IMPORTE INT D")))

            Dim book = books.GetBook(id)
            Assert.Equal("VENTAS", book.Name)
            ' The book points at the TEMPLATES row that the template was saved to.
            Assert.Equal(CInt(SqlHelper.ExecuteScalar("SELECT Id FROM TEMPLATES WHERE Name = 'Ventas'", cs)), book.TemplateId)
            ' The header table ENC_<id> holds NUM_DOC, then the fixed header fields, then the
            ' template's section E fields, so CLIENTE comes last.
            Assert.Equal({"NUM_DOC"}.Concat(books.GetFixedFields("E").Select(Function(f) f.FieldName)).Concat({"CLIENTE"}), Columns("SELECT * FROM ENC_" & id, cs))
            ' The detail table DET_<id> holds Id, NUM_DOC and RENGLON, then the section D fields.
            Assert.Equal({"Id", "NUM_DOC", "RENGLON", "IMPORTE"}, Columns("SELECT * FROM DET_" & id, cs))
        End Sub

        <Fact>
        Public Sub VerifyBookStruct_CreatesANewBookAndUpdatesAnExistingOne()
            Dim cs = StandInDatabase.NewDatabase()
            Dim books As New CLS_Book
            Dim created As Boolean

            ' No book named VENTAS exists yet, so it is created and created comes back True.
            Dim id = books.VerifyBookStruct(New CLS_BookInfo With {.Name = "VENTAS", .Description = "Ventas"}, NewTemplate("Ventas", "CLIENTE CHAR E", "PRODUCTO CHAR D"), created)
            Assert.True(created)
            Assert.True(id > 0)
            ' The session moves to another database; the book is still updated in this instance's own.
            StandInDatabase.NewDatabase()

            ' The template's new fields become columns of the book's tables; the fields it had stay as they are.
            Dim again = books.VerifyBookStruct(New CLS_BookStructure("NewBook", New CLS_BookInfo With {.Name = "VENTAS", .Description = "Otra", .ModuleName = "Facturas"},
                                                                     String.Empty, NewTemplate("Ventas", "CLIENTE CHAR E", "PRODUCTO CHAR D", "TELEFONO CHAR E", "CANTIDAD INT D")), created)
            ' VENTAS now exists, so the same id returns and created is False.
            Assert.False(created)
            Assert.Equal(id, again)
            Dim book = books.GetBook(id)
            ' ModuleName takes the new value, while Description stays Ventas although Otra was
            ' passed.
            Assert.Equal({"Facturas", "Ventas"}, {book.ModuleName, book.Description})
            ' cs still names the first database, where the book lives. The two original fields
            ' plus TELEFONO and CANTIDAD make 4, so the old fields were not saved again.
            Assert.Equal(4, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM TEMPLATE_FIELDS WHERE TemplateId = @Id", cs, New SqlParameter("@Id", book.TemplateId))))
            ' CANTIDAD is appended after the existing detail columns.
            Assert.Equal({"Id", "NUM_DOC", "RENGLON", "PRODUCTO", "CANTIDAD"}, Columns("SELECT * FROM DET_" & id, cs))
            ' The insert works only because TELEFONO is now a header column. NUM_DOC is not
            ' supplied, and the filter finds the row as document 1.
            SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO ENC_{0} (CLIENTE, TELEFONO) VALUES ('Ana', '555')", id), cs)
            Assert.Equal(1, books.GetNumDocFromFilter(id, "TELEFONO = '555'"))
        End Sub

        <Fact>
        Public Sub SaveAndLookups_FindBooksByIdNameTableAndFilter()
            StandInDatabase.NewDatabase()
            Dim books As New CLS_Book
            ' Saving a book without an Id inserts it and returns the new id, which grows with each
            ' insert.
            Dim id = books.Save(New CLS_BookInfo With {.Name = "COMPRAS", .TemplateId = 7, .HeaderTableName = "ENC_COMPRAS", .IsExcelBook = True})
            Dim other = books.Save(New CLS_BookInfo With {.Name = "GASTOS", .Description = "Gastos", .TemplateId = 8})
            Assert.True(id > 0 AndAlso other > id)

            Dim book = books.GetBook("COMPRAS")
            Assert.Equal(id, book.Id)
            Assert.True(book.IsExcelBook)
            book.Description = "Compras nacionales"
            ' Saving a loaded book updates it and returns its Id unchanged.
            Assert.Equal(id, books.Save(book))
            Assert.Equal("Compras nacionales", books.GetBook(id).Description)

            ' An unknown id gives an empty name, and an unknown name gives id 0.
            Assert.Equal({"COMPRAS", ""}, {books.GetBookName(id), books.GetBookName(other + 1)})
            Assert.Equal({id, 0}, {books.GetId("COMPRAS"), books.GetId("NADA")})
            ' Books are found by table name. COMPRAS has an explicit header table, so ENC_<id>
            ' doesn't find it. GASTOS has none and is found through DET_<id>.
            Assert.Equal({id, 0, other}, {books.GetBookId("ENC_COMPRAS"), books.GetBookId("ENC_" & id), books.GetBookId("DET_" & other)})
            Assert.Equal({id}, books.FindBy(New CLS_BookInfo With {.TemplateId = 7}).Select(Function(b) b.Id))
            Dim help = Assert.Single(books.SimpleHelp_FindBy(New CLS_BookInfo With {.Name = "GASTOS"}))
            ' The help row carries Id and Description, but TemplateId comes back 0 although GASTOS
            ' was saved with 8.
            Assert.Equal({CStr(other), "Gastos", "0"}, {CStr(help.Id), help.Description, CStr(help.TemplateId)})
        End Sub

        <Fact>
        Public Sub HelpTablesAndDeleteLogic_ListOnlyActiveBooks()
            Dim cs = StandInDatabase.NewDatabase()
            Dim books As New CLS_Book
            Dim id = books.Save(New CLS_BookInfo With {.Name = "COMPRAS", .TemplateId = 7})
            Dim other = books.Save(New CLS_BookInfo With {.Name = "GASTOS", .TemplateId = 8})

            Assert.Equal(2, books.GetBookSimpleReport().Rows.Count)
            ' Given a connection string, the help table lists the books by name. Given a template
            ' id on the next line, it lists only that template's books.
            Assert.Equal({"COMPRAS", "GASTOS"}, books.GetSimpleHelpTable(cs).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
            Assert.Equal("GASTOS", CStr(Assert.Single(books.GetSimpleHelpTable(8).Rows.Cast(Of DataRow))("Name")))

            ' DeleteLogic reports 1 for the one book. Afterwards the book is missing from
            ' ChkifBookExists and from the parameterless help table.
            Assert.Equal(1, books.DeleteLogic(other))
            Assert.False(books.ChkifBookExists("GASTOS"))
            Assert.True(books.ChkifBookExists("COMPRAS"))
            Assert.Equal("COMPRAS", CStr(Assert.Single(books.GetSimpleHelpTable().Rows.Cast(Of DataRow))("Name")))
        End Sub

        <Fact>
        Public Sub Documents_AreNumberedFoundAndFilteredInTheHeaderTable()
            Dim cs = StandInDatabase.NewDatabase()
            Dim books As New CLS_Book
            Dim id = books.Save(New CLS_BookInfo With {.Name = "DOCS"})
            ' The ENC_ and DET_ tables are created with fixed fields only. The second call, with
            ' the tables already there, returns False.
            Assert.True(books.CreateBookTablesOnlyFixedFields(id))
            Assert.False(books.CreateBookTablesOnlyFixedFields(id))
            ' An empty header table gives 0 as the last document number.
            Assert.Equal(0, books.GetLastAssignedDocumentNumber(id))

            ' FOLIO and NOMBRE are fixed header columns. NUM_DOC is left to the table.
            SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO ENC_{0} (FOLIO, NOMBRE) VALUES (1, 'Uno'); INSERT INTO ENC_{0} (FOLIO, NOMBRE) VALUES (2, 'Dos')", id), cs)

            ' The last number is the same whether the book is given by id or by name.
            Assert.Equal({2, 2}, {books.GetLastAssignedDocumentNumber(id), books.GetLastAssignedDocumentNumber("DOCS")})
            Assert.Equal({True, False}, {books.DocumentExistsInBook(id, 2), books.DocumentExistsInBook(id, 3)})
            ' The NUM_DOC of the matching row is returned, or 0 when no row matches.
            Assert.Equal({2, 0}, {books.GetNumDocFromFilter(id, "NOMBRE = 'Dos'"), books.GetNumDocFromFilter(id, "NOMBRE = 'Tres'")})
            Assert.Equal({"Id", "NUM_DOC", "RENGLON"}, Columns("SELECT * FROM DET_" & id, cs))
            ' There are no fixed detail fields, which is why DET_ holds only Id, NUM_DOC and
            ' RENGLON.
            Assert.Null(books.GetFixedFields("D"))
        End Sub

        <Fact>
        Public Sub GetRelatedFileName_IsTheFirstEBookAttachmentsFileName()
            Dim cs = StandInDatabase.NewDatabase()
            ' Two eBook attachments belong to 5 and one Agenda attachment to 6. The 10 in each row
            ' is its FileSize.
            For Each a In {"'docs/manual.pdf', 'eBook', 5", "'docs/otro.pdf', 'eBook', 5", "'docs/ajeno.pdf', 'Agenda', 6"}
                SqlHelper.ExecuteNonQuery("INSERT INTO FILE_ATTACH (FileName, ProgramSec, IdSec, FileSize, AttachDate, ContentType) VALUES (" & a & ", 10, GETDATE(), 'application/pdf')", cs)
            Next
            Dim books As New CLS_Book

            ' For 5, the name of the first eBook attachment comes back without its folder. 6 has
            ' only an Agenda attachment and gives an empty string.
            Assert.Equal({"manual.pdf", ""}, {books.GetRelatedFileName(5), books.GetRelatedFileName(6)})
        End Sub

        <Fact>
        Public Sub GetBookType_TheLastMatchingFlagWins()
            Dim books As New CLS_Book
            ' With neither flag set the type is ENC_NORM. With both set, the virtual flag decides,
            ' and Nothing gives an empty string.
            Assert.Equal("ENC_NORM", books.GetBookType(New CLS_BookInfo))
            Assert.Equal("ENC_VIRT", books.GetBookType(New CLS_BookInfo With {.IsExcelBook = True, .IsVirtualBook = True}))
            Assert.Equal(String.Empty, books.GetBookType(Nothing))
        End Sub

        <Fact>
        Public Sub CheckAndGetExternalBookData_ReadsTheBookFromItsProjectsDatabase()
            Dim projectDb = StandInDatabase.NewDatabase()
            ' The project's book is written into projectDb through an explicit ConnectionString.
            Dim projectBooks As New CLS_Book With {.ConnectionString = projectDb}
            projectBooks.Save(New CLS_BookInfo With {.Name = "CLIENTES", .Description = "Clientes del proyecto"})
            Dim corp = StandInDatabase.NewDatabase()
            Dim b As New SqlConnectionStringBuilder(projectDb)
            ' The corporate PROJECTS row holds the parts of the project database's connection, and
            ' the test reads it as project 1.
            SqlHelper.ExecuteNonQuery("INSERT INTO PROJECTS (EBOOKSERVER, EBOOKDATABASE, EBOOKUSER, EBOOKPASSWORD) VALUES (@S, @D, @U, @P)", corp,
                                      New SqlParameter("@S", b.DataSource), New SqlParameter("@D", b.InitialCatalog), New SqlParameter("@U", b.UserID), New SqlParameter("@P", b.Password))
            Dim books As New CLS_Book
            Dim book As New CLS_BookInfo With {.Name = "PROY.CLIENTES", .projectId = 1}
            Dim connection As String = Nothing

            ' For the dotted name with a project id, the book CLIENTES is read from the project
            ' database. Its Description is copied into the info and connection is set to that
            ' database.
            Assert.True(books.CheckAndGetExternalBookData(book, connection, corp))
            Assert.Equal("Clientes del proyecto", book.Description)
            Assert.Equal(b.InitialCatalog, New SqlConnectionStringBuilder(connection).InitialCatalog)

            Dim own As New CLS_BookInfo With {.Name = "CLIENTES"}
            ' A name without a project id is not external and gives False.
            Assert.False(books.CheckAndGetExternalBookData(own, connection))
            ' A project id with a name that has no dotted prefix raises an Exception.
            Assert.Throws(Of Exception)(Function() books.CheckAndGetExternalBookData(New CLS_BookInfo With {.Name = "SINPROYECTO", .projectId = 1}, connection))
        End Sub

        <Fact>
        Public Sub Errors_AreReportedWithTheMethodName()
            StandInDatabase.NewDatabase()
            Dim books As New CLS_Book
            Dim created As Boolean

            ' Failures surface as a plain Exception whose message names the method that failed.
            Assert.Contains("Save()", Assert.Throws(Of Exception)(Function() books.Save(Nothing)).Message)
            Assert.Contains("CreateBook()", Assert.Throws(Of Exception)(Function() books.CreateBook(New CLS_BookStructure("NewBook", New CLS_BookInfo With {.Name = " "}, String.Empty, NewTemplate("T")))).Message)
            ' A template without fields fails. created stays False, and no VACIO book is left
            ' behind.
            Assert.Throws(Of Exception)(Function() books.VerifyBookStruct(New CLS_BookInfo With {.Name = "VACIO"}, NewTemplate("T"), created))
            Assert.False(created)
            Assert.False(books.ChkifBookExists("VACIO"))
        End Sub

    End Class
End Namespace
