' Holds one report's definition as a plain set of properties: its identity, configuration text,
' SQL statement or stored procedure, output and status flags, and its type. The constructor fills
' most strings with empty text and sets the flag defaults. The nested FieldsNames class pairs each
' property with an upper- or mixed-case field-name string.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System

Namespace eBook.EntityObjects
Public Class CLS_ReportInfo
#Region "Miembros y Propiedades"
    ''' <summary>
    ''' Name gets no value here and stays Nothing. Id, BookWorkSpaceId, IdMailHelp and ReportType
    ''' stay at zero, which is ReportesDeUsuario. GenerateXls and GenerateXml stay False. ReporteX,
    ''' IsActive and ActualizarPorChk start True.
    ''' </summary>
    Public Sub New()
        Configuration = String.Empty
        IsBasic = False
        SQLStatement = String.Empty
        ReporteX = True
        StoredProcedure = String.Empty
        IsActive = True
        IsCommonTemplate = False
        Description = String.Empty
        ActualizarPorChk = True
    End Sub
    Public Property Id As Integer
    Public Property Name As String
    Public Property Configuration As String
    Public Property IsBasic As Boolean
    Public Property SQLStatement As String
    Public Property ReporteX As Boolean
    Public Property BookWorkSpaceId As Integer
    Public Property StoredProcedure As String
    Public Property IsActive As Boolean
    Public Property IsCommonTemplate As Boolean
    Public Property GenerateXls As Boolean
    Public Property GenerateXml As Boolean
    Public Property IdMailHelp As Integer
    Public Property Description As String
    Public Property ReportType As eReportType
    Public Property ActualizarPorChk As Boolean
    ''' <summary>
    ''' Only the first member has an explicit value and the rest count up from it, so
    ''' ReportesDeLosModulos is 1 and ReportesInternos is 2.
    ''' </summary>
    Public Enum eReportType
        ReportesDeUsuario = 0
        ReportesDeLosModulos
        ReportesInternos
    End Enum
#End Region
    ''' <summary>
    ''' Not every constant has its property's name: Basico pairs with IsBasic and MailHelpId with
    ''' IdMailHelp, and BookWorkspaceId differs in case from BookWorkSpaceId.
    ''' </summary>
    Public Class FieldsNames
        Public Const Id As String = "ID"
        Public Const Name As String = "NOMBRE"
        Public Const Configuration As String = "CADENA"
        Public Const Basico As String = "BASICO"
        Public Const SQLStatement As String = "SENTENCIASQL"
        Public Const ReporteX As String = "REPORTEX"
        Public Const BookWorkspaceId As String = "TABLERO"
        Public Const StoredProcedure As String = "STOREDPROC"
        Public Const IsActive As String = "ESTATUS"
        Public Const IsCommonTemplate As String = "COMMON_TEMPLATE"
        Public Const GenerateXls As String = "GENERATEXLS"
        Public Const GenerateXml As String = "GENERATEXML"
        Public Const MailHelpId As String = "IdHelpMail"
        Public Const Description As String = "Description"
        Public Const ReportType As String = "ReportType"
        Public Const ActualizarPorChk As String = "ActualizarPorChk"
    End Class
End Class
End Namespace
