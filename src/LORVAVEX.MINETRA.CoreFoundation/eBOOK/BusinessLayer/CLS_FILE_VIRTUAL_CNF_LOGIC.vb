' Reads a book's virtual file configuration through CLS_FILE_VIRTUAL_CNF_DATA and exposes it as
' plain properties. These cover the book and template codes, the worksheet and book names, the
' last import, and the column arrays. Both constructors build the data object and then call
' AsignarDatos, so a new instance already holds the loaded values. No method in this class writes
' property changes back to the data layer.
Imports System.Data.SqlClient

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.EVRERA

Namespace eBook.BusinessLayer
Public Class CLS_FILE_VIRTUAL_CNF_LOGIC

    ''' <summary>
    ''' Data-layer source created by the constructor and kept for the life of the instance.
    ''' AsignarDatos reads every value from it.
    ''' </summary>
    Dim oArbolVirtual As CLS_FILE_VIRTUAL_CNF_DATA

    ''' <summary>
    ''' One reference shared by all instances, taken from the global configuration when the type's
    ''' shared fields are initialized.
    ''' </summary>
    Private Shared CONFIG As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99 = LORVAVEX.EVRERA.[GLOBAL].CONFIG

#Region "CONSTRUCTORES"

    ''' <summary>
    ''' Builds the data object without a book number. The values copied afterwards are whatever that
    ''' object holds in that case.
    ''' </summary>
    Public Sub New()
        oArbolVirtual = New CLS_FILE_VIRTUAL_CNF_DATA()

        AsignarDatos()

    End Sub

    ''' <summary>
    ''' Passes BookId to the data object, so the loaded values depend on that number.
    ''' </summary>
    Public Sub New(ByVal BookId As Integer)

        oArbolVirtual = New CLS_FILE_VIRTUAL_CNF_DATA(BookId)
        AsignarDatos()

    End Sub

#End Region

#Region "PROPIEDADES"

    ''' <summary>
    ''' Until AsignarDatos runs, the numeric and date properties hold their type defaults and the
    ''' string and array properties hold Nothing. Each constructor runs it right away.
    ''' </summary>
    Private _FECHA_ULT_IMPORTACION As System.DateTime
    Public Property lastImportDate() As System.DateTime
        Get
            Return _FECHA_ULT_IMPORTACION
        End Get
        Set(ByVal value As System.DateTime)
            _FECHA_ULT_IMPORTACION = value
        End Set
    End Property

    Private _NOMBRE_DE_ULTIMO_ARCHIVO_IMPORTADO As String
    Public Property lastFileImported() As String
        Get
            Return _NOMBRE_DE_ULTIMO_ARCHIVO_IMPORTADO
        End Get
        Set(ByVal value As String)
            _NOMBRE_DE_ULTIMO_ARCHIVO_IMPORTADO = value
        End Set
    End Property

    Private _NUMERO_DE_LIBRO As Integer
    Public Property bookCode() As Integer
        Get
            Return _NUMERO_DE_LIBRO
        End Get
        Set(ByVal value As Integer)
            _NUMERO_DE_LIBRO = value
        End Set
    End Property

    Private _CODIGO_PLANTILLA As Integer
    Public Property templateCode() As Integer
        Get
            Return _CODIGO_PLANTILLA
        End Get
        Set(ByVal value As Integer)
            _CODIGO_PLANTILLA = value
        End Set
    End Property
    Private _TITULO_HOJA As String
    Public Property WorkSheetName() As String
        Get
            Return _TITULO_HOJA
        End Get
        Set(ByVal value As String)
            _TITULO_HOJA = value
        End Set
    End Property
    Private _NOMBRE_LIBRO As String
    Public Property BookName() As String
        Get
            Return _NOMBRE_LIBRO
        End Get
        Set(ByVal value As String)
            _NOMBRE_LIBRO = value
        End Set
    End Property

    ''' <summary>
    ''' Indica los conceptos a incluir cuando se trasmitan datos al Altus
    ''' </summary>
    Private _INCLUYE As String()
    Public Property IncludeColumn() As String()
        Get
            Return _INCLUYE
        End Get
        Set(ByVal value As String())
            _INCLUYE = value
        End Set
    End Property

    ''' <summary>
    ''' Indica los campos que constituyen la clave parcial 
    ''' del libro
    ''' </summary>
    Private _COLUMNAS_LLAVES As String()
    Public Property KeyColumn() As String()
        Get
            Return _COLUMNAS_LLAVES
        End Get
        Set(ByVal value As String())
            _COLUMNAS_LLAVES = value
        End Set
    End Property

    ''' <summary>
    ''' Indica el los nombres de las columnas de la fuente LOGICA 
    ''' </summary>
    Private _NOMBRE_DE_COLUMNAS As String()
    Public Property ColumnName() As String()
        Get
            Return _NOMBRE_DE_COLUMNAS
        End Get
        Set(ByVal value As String())
            _NOMBRE_DE_COLUMNAS = value
        End Set
    End Property

    ''' <summary>
    ''' Indica el tipo de las columnas que incluyen información del libro en curso
    ''' </summary>
    Private _TIPO_DE_COLUMNAS As String()
    Public Property ColumnType() As String()
        Get
            Return _TIPO_DE_COLUMNAS
        End Get
        Set(ByVal value As String())
            _TIPO_DE_COLUMNAS = value
        End Set
    End Property

    ''' <summary>
    ''' Indica el codigo de las columnas que incluyen información del libro en curso
    ''' </summary>
    Private _CODIGO_DE_COLUMNAS As Integer()
    Public Property ColumnCode() As Integer()
        Get
            Return _CODIGO_DE_COLUMNAS
        End Get
        Set(ByVal value As Integer())
            _CODIGO_DE_COLUMNAS = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the data object in the same pass as the other column arrays.
    ''' </summary>
    Private _NOMBRE_ORIGINAL As String()
    Public Property OriginalName() As String()
        Get
            Return _NOMBRE_ORIGINAL
        End Get
        Set(ByVal value As String())
            _NOMBRE_ORIGINAL = value
        End Set
    End Property
#End Region

#Region "METODOS"
    ''' <summary>
    ''' Copies each of the twelve properties from oArbolVirtual one by one, with no checks, so
    ''' Nothing values from the data layer pass through unchanged. It must run only after
    ''' oArbolVirtual has been created, which both constructors ensure by assigning it first.
    ''' </summary>
    Private Sub AsignarDatos()

        bookCode = oArbolVirtual.bookCode
        BookName = oArbolVirtual.BookName
        ColumnCode = oArbolVirtual.ColumnCode
        ColumnName = oArbolVirtual.ColumnName
        ColumnType = oArbolVirtual.ColumnType
        IncludeColumn = oArbolVirtual.IncludeColumn
        KeyColumn = oArbolVirtual.KeyColumn
        lastFileImported = oArbolVirtual.lastFileImported
        lastImportDate = oArbolVirtual.lastImportDate
        templateCode = oArbolVirtual.templateCode
        WorkSheetName = oArbolVirtual.WorkSheetName
        OriginalName = oArbolVirtual.OriginalName

    End Sub

#End Region

End Class
End Namespace
