Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

Namespace eBook
    Public Class VirtualFileConfigurationTests

        <Fact>
        Public Sub New_ReadsABooksImportConfigurationBack()
            Dim cs = StandInDatabase.NewDatabase()
            ' The header row for book 5, with template code 2.
            SqlHelper.ExecuteNonQuery("INSERT INTO FILE_VIRTUAL_CNF (NUMERO_DE_LIBRO, NOMBRE_LIBRO, CODIGO_PLANTILLA, TITULO_HOJA, NOMBRE_DE_ULTIMO_ARCHIVO_IMPORTADO, FECHA_ULT_IMPORTACION) " &
                                      "VALUES (5, 'INVENTARIO', 2, 'Hoja1', 'inventario.xlsx', @Fecha)", cs, New SqlParameter("@Fecha", New DateTime(2024, 3, 1)))
            ' Book 5's columns are inserted with code 2 first, plus one column of book 6.
            For Each c In {"5, 2, 'CANTIDAD', 'INT', 'S', 'N', 'Cantidad'", "5, 1, 'CLAVE', 'CHAR', 'S', 'S', 'Clave'", "6, 1, 'OTRO', 'CHAR', 'N', 'N', 'Otro'"}
                SqlHelper.ExecuteNonQuery("INSERT INTO FILE_VIRTUAL_CNF_COL (NUMERO_DE_LIBRO, CODIGO_DE_COLUMNAS, NOMBRE_DE_COLUMNAS, TIPO_DE_COLUMNAS, INCLUYE, COLUMNAS_LLAVES, NOMBRE_ORIGINAL) " &
                                          "VALUES (" & c & ")", cs)
            Next

            ' The constructor loads book 5's header and column rows.
            Dim cnf As New CLS_FILE_VIRTUAL_CNF_LOGIC(5)

            Assert.Equal({5, 2}, {cnf.bookCode, cnf.templateCode})
            Assert.Equal({"INVENTARIO", "Hoja1", "inventario.xlsx"}, {cnf.BookName, cnf.WorkSheetName, cnf.lastFileImported})
            Assert.Equal(New DateTime(2024, 3, 1), cnf.lastImportDate)
            ' The column arrays are parallel by index and sorted by column code, not by insertion.
            ' Book 6's column is absent.
            Assert.Equal({1, 2}, cnf.ColumnCode)
            Assert.Equal({"CLAVE", "CANTIDAD"}, cnf.ColumnName)
            Assert.Equal({"CHAR", "INT"}, cnf.ColumnType)
            Assert.Equal({"S", "S"}, cnf.IncludeColumn)
            Assert.Equal({"S", "N"}, cnf.KeyColumn)
            Assert.Equal({"Clave", "Cantidad"}, cnf.OriginalName)
            ' A book without configuration gives an empty array rather than Nothing.
            Assert.Empty(New CLS_FILE_VIRTUAL_CNF_LOGIC(7).ColumnName)
        End Sub

    End Class
End Namespace
