Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

Namespace eBook
    Public Class FieldNotesTests

        <Fact>
        Public Sub Save_InsertsThenUpdatesANoteLoadedById()
            StandInDatabase.NewDatabase()

            ' Saving a new note inserts it and returns its id, and the Id constructor loads it
            ' back.
            Dim id = New CLS_FIELDNOTES With {.BookId = 3, .NumDoc = 10, .FieldName = "CLIENTE", .SectionType = "E", .Note = "Revisar"}.Save()
            Dim note As New CLS_FIELDNOTES(id)
            Assert.Equal({id, 3, 10}, {note.Id, note.BookId, note.NumDoc})
            Assert.Equal({"CLIENTE", "E", "Revisar"}, {note.FieldName, note.SectionType, note.Note})

            note.Note = "Revisado"
            ' Saving a loaded note updates it and returns 1.
            Assert.Equal(1, note.Save())
            Assert.Equal("Revisado", New CLS_FIELDNOTES(id).Note)
            ' An unknown id leaves Id at 0.
            Assert.Equal(0, New CLS_FIELDNOTES(id + 1).Id)
        End Sub

        <Fact>
        Public Sub FindBy_FiltersOnTheSetFieldsOnly()
            StandInDatabase.NewDatabase()
            Call New CLS_FIELDNOTES With {.BookId = 3, .NumDoc = 10, .FieldName = "CLIENTE", .SectionType = "E", .Note = "a"}.Save()
            Call New CLS_FIELDNOTES With {.BookId = 3, .NumDoc = 10, .FieldName = "IMPORTE", .SectionType = "D", .DetailRow = 2, .Note = "b"}.Save()
            Call New CLS_FIELDNOTES With {.BookId = 4, .NumDoc = 10, .FieldName = "CLIENTE", .SectionType = "E", .Note = "c"}.Save()

            ' Only the fields set on the criteria filter, so BookId 3 gives a and b in the order
            ' they were saved.
            Assert.Equal({"a", "b"}, CLS_FIELDNOTES.FindBy(New CLS_FIELDNOTES With {.BookId = 3}).Select(Function(n) n.Note))
            ' NumDoc and SectionType together leave only the detail note.
            Dim detail = Assert.Single(CLS_FIELDNOTES.FindBy(New CLS_FIELDNOTES With {.NumDoc = 10, .SectionType = "D"}))
            Assert.Equal({3, 2}, {detail.BookId, detail.DetailRow})
            ' Empty criteria return all three notes.
            Assert.Equal(3, CLS_FIELDNOTES.FindBy(New CLS_FIELDNOTES).Length)
        End Sub

    End Class
End Namespace
