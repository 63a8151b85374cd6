Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer
    ''' <summary>
    ''' A book's import configuration for virtual files: table FILE_VIRTUAL_CNF (one row per book) and FILE_VIRTUAL_CNF_COL
    ''' (one row per column, in CODIGO_DE_COLUMNAS order), read through [GLOBAL].CONFIG.SystemConnectionString.
    ''' </summary>
    Public Class CLS_FILE_VIRTUAL_CNF_DATA

        Public Property bookCode As Integer
        Public Property BookName As String
        Public Property templateCode As Integer
        Public Property WorkSheetName As String
        Public Property lastFileImported As String
        Public Property lastImportDate As DateTime
        ''' <summary>
        ''' The six Column arrays are parallel: index i of each describes the same
        ''' FILE_VIRTUAL_CNF_COL row, in CODIGO_DE_COLUMNAS order. They start empty, not Nothing, so
        ''' a configuration without columns can still be looped over.
        ''' </summary>
        Public Property ColumnCode As Integer() = {}
        Public Property ColumnName As String() = {}
        Public Property ColumnType As String() = {}
        Public Property IncludeColumn As String() = {}
        Public Property KeyColumn As String() = {}
        Public Property OriginalName As String() = {}

        ''' <summary>
        ''' An empty configuration.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Loads the book's configuration; when it has none, the values stay empty.
        ''' </summary>
        Public Sub New(BookId As Integer)
            ' Both queries use the system connection, not one supplied by the caller.
            Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM FILE_VIRTUAL_CNF WHERE NUMERO_DE_LIBRO = @Book", cs, New SqlParameter("@Book", BookId))
            ' With no configuration row, every property keeps its initial value: bookCode and
            ' templateCode 0, empty column arrays.
            If dt.Rows.Count = 0 Then Return
            ' If several rows share the book number, only the first one returned is read.
            Dim r As DataRow = dt.Rows(0)
            bookCode = CInt(r("NUMERO_DE_LIBRO"))
            BookName = r("NOMBRE_LIBRO").ToString()
            ' templateCode stays 0 and lastImportDate stays DateTime.MinValue when their columns
            ' are DBNull. The text columns become empty strings through ToString.
            If Not IsDBNull(r("CODIGO_PLANTILLA")) Then templateCode = CInt(r("CODIGO_PLANTILLA"))
            WorkSheetName = r("TITULO_HOJA").ToString()
            lastFileImported = r("NOMBRE_DE_ULTIMO_ARCHIVO_IMPORTADO").ToString()
            If Not IsDBNull(r("FECHA_ULT_IMPORTACION")) Then lastImportDate = CDate(r("FECHA_ULT_IMPORTACION"))
            ' Columns are loaded only when the header row exists. Every array below is projected
            ' from this one ordered row array, which keeps them the same length and aligned.
            Dim rows = SqlHelper.ExecuteDatatable("SELECT * FROM FILE_VIRTUAL_CNF_COL WHERE NUMERO_DE_LIBRO = @Book ORDER BY CODIGO_DE_COLUMNAS", cs,
                                                  New SqlParameter("@Book", BookId)).Rows.Cast(Of DataRow)().ToArray()
            ColumnCode = rows.Select(Function(c) CInt(c("CODIGO_DE_COLUMNAS"))).ToArray()
            ColumnName = rows.Select(Function(c) c("NOMBRE_DE_COLUMNAS").ToString()).ToArray()
            ColumnType = rows.Select(Function(c) c("TIPO_DE_COLUMNAS").ToString()).ToArray()
            IncludeColumn = rows.Select(Function(c) c("INCLUYE").ToString()).ToArray()
            KeyColumn = rows.Select(Function(c) c("COLUMNAS_LLAVES").ToString()).ToArray()
            OriginalName = rows.Select(Function(c) c("NOMBRE_ORIGINAL").ToString()).ToArray()
        End Sub

    End Class
End Namespace
