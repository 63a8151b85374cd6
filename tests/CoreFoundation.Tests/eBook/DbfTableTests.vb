Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

Namespace eBook
    Public Class DbfTableTests

        ' A dBASE III table CLIENTES: NOMBRE C(10), SALDO N(8,2), ALTA D, ACTIVO L; three records, the second deleted.
        Private Shared Function WriteClientes(folder As String) As String
            ' Each tuple holds name, type, length and decimal count.
            Dim fields = {Tuple.Create("NOMBRE", "C"c, 10, 0), Tuple.Create("SALDO", "N"c, 8, 2), Tuple.Create("ALTA", "D"c, 8, 0), Tuple.Create("ACTIVO", "L"c, 1, 0)}
            ' Each record starts with a deletion flag, a space for live and * for deleted. Luis
            ' has 16 spaces in place of SALDO and ALTA, so both are blank.
            Dim records = {" " & "Ana".PadRight(10) & "12.50".PadLeft(8) & "20240131T",
                           "*" & "Borrado".PadRight(10) & "1.00".PadLeft(8) & "20240101F",
                           " " & "Luis".PadRight(10) & Space(16) & "F"}
            Using w As New BinaryWriter(File.Create(Path.Combine(folder, "CLIENTES.dbf")))
                ' Version byte 3, then the three header bytes for the last update.
                w.Write(CByte(3)) : w.Write(New Byte() {124, 1, 31})
                ' Record count as a 32-bit integer. Header length is 32 + 32 × 4 fields + 1
                ' terminator = 161. Record length is 28 = 1 flag + 10 + 8 + 8 + 1.
                w.Write(records.Length) : w.Write(CShort(32 + 32 * fields.Length + 1)) : w.Write(CShort(28))
                ' Twenty zero bytes complete the 32-byte header.
                w.Write(New Byte(19) {})
                For Each f In fields
                    ' name(10) holds 11 bytes, the fixed name width, zero-padded.
                    Dim name(10) As Byte
                    Encoding.ASCII.GetBytes(f.Item1).CopyTo(name, 0)
                    w.Write(name) : w.Write(CByte(AscW(f.Item2))) : w.Write(New Byte(3) {})
                    ' Length and decimals, then 14 zero bytes, end each 32-byte field descriptor.
                    w.Write(CByte(f.Item3)) : w.Write(CByte(f.Item4)) : w.Write(New Byte(13) {})
                Next
                ' 0x0D ends the field descriptors.
                w.Write(CByte(&HD))
                For Each r In records
                    w.Write(Encoding.ASCII.GetBytes(r))
                Next
                ' 0x1A marks the end of the file.
                w.Write(CByte(&H1A))
            End Using
            Return folder
        End Function

        <Fact>
        Public Sub GetDBFTable_ReadsTheLiveRecordsWithTheirColumns()
            ' A new uniquely named temp folder keeps runs from sharing the file.
            Dim folder = WriteClientes(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName)

            Dim table = CLS_DBF_INTERFACE.getDBFTable("CLIENTES", folder)

            Assert.Equal({"NOMBRE", "SALDO", "ALTA", "ACTIVO"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            Assert.Equal({GetType(String), GetType(Decimal), GetType(DateTime), GetType(Boolean)}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType))
            ' The deleted record is skipped.
            Assert.Equal(2, table.Rows.Count)
            Assert.Equal(New Object() {"Ana", 12.5D, New DateTime(2024, 1, 31), True}, table.Rows(0).ItemArray)
            ' Blank numeric and date fields become DBNull, and F becomes False.
            Assert.Equal(New Object() {"Luis", DBNull.Value, DBNull.Value, False}, table.Rows(1).ItemArray)
        End Sub

        <Fact>
        Public Sub GetDBFTable_GivesNothingForBlankNamesOrAMissingTable()
            Dim folder = Path.GetTempPath()
            ' A blank name, a Nothing folder or a missing file each give Nothing instead of an
            ' exception.
            Assert.Null(CLS_DBF_INTERFACE.getDBFTable(" ", folder))
            Assert.Null(CLS_DBF_INTERFACE.getDBFTable("CLIENTES", Nothing))
            Assert.Null(CLS_DBF_INTERFACE.getDBFTable("NO_EXISTE_" & Guid.NewGuid().ToString("N"), folder))
        End Sub

    End Class
End Namespace
