' Holds one schedule configuration record as a plain property bag whose only behaviour is
' ToString. The nested DatabaseFieldName constants name the column behind each property, and each
' matches its property name except Id, which maps to NUM_DOC.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleConfigInfo
#Region "Fields"
    ''' <summary>
    ''' Changing a value here changes which column its property is tied to wherever these constants
    ''' are used.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> _
    Public Class DatabaseFieldName
#Region "Fields"
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Code"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const BookId As String = "BookId"
        Public Const Help1Id As String = "Help1Id"
        Public Const Help2Id As String = "Help2Id"
        Public Const Help3Id As String = "Help3Id"
        Public Const IsPublic As String = "IsPublic"
        Public Const ViewName As String = "ViewName"
        Public Const SeguimientoAlTerminar As String = "SeguimientoAlTerminar"
        Public Const Notificar As String = "Notificar"
        Public Const CampoFiltroHelp2 As String = "CampoFiltroHelp2"
        Public Const ValorFiltroHelp2 As String = "ValorFiltroHelp2"
        Public Const FiltroCadenaHelp2 As String = "FiltroCadenaHelp2"
        Public Const ReportId1 As String = "ReportId1"
        Public Const ReportId2 As String = "ReportId2"
        Public Const ReportId3 As String = "ReportId3"
        Public Const MailTemplateId1 As String = "MailTemplateId1"
        Public Const MailTemplateId2 As String = "MailTemplateId2"
        Public Const MailTemplateId3 As String = "MailTemplateId3"
        Public Const EsAvanzada As String = "EsAvanzada"
#End Region
    End Class
#End Region
#Region "Properties"
    ''' <summary>
    ''' These attributes affect only designers and property grids: Id is listed under Datos but
    ''' marked as not for data binding.
    ''' </summary>
    <System.ComponentModel.Description("Indica el id de la configuracion de la agenda.")> _
    <System.ComponentModel.Bindable(False), System.ComponentModel.Browsable(True), System.ComponentModel.DesignOnly(False), System.ComponentModel.Category("Datos"), System.ComponentModel.DisplayName("Id"), System.ComponentModel.ReadOnly(False)> _
    Public Property Id() As Integer

    ''' <summary>
    ''' Text fields default to an empty string rather than Nothing, so ToString on a new instance
    ''' returns empty text.
    ''' </summary>
    Public Property Code() As String = [String].Empty

    Public Property Name() As String = [String].Empty
    Public Property Description() As String = [String].Empty

    Public Property BookId() As Integer

    ''' <summary>
    ''' The help, report and mail-template ids start at 0 when not set.
    ''' </summary>
    Public Property Help1Id() As Int32
    Public Property Help2Id() As Int32
    Public Property Help3Id() As Int32
    Public Property IsPublic() As Boolean

    Public Property ViewName() As String = [String].Empty

    Public Property SeguimientoAlTerminar() As Boolean
    Public Property Notificar() As Boolean


    ''' <summary>
    ''' Unlike the text properties above, these three and EsAvanzada start as Nothing, so callers
    ''' must handle null before using them.
    ''' </summary>
    Public Property CampoFiltroHelp2() As String
    Public Property ValorFiltroHelp2() As String
    Public Property FiltroCadenaHelp2() As String

    Public Property ReportId1() As Int32
    Public Property ReportId2() As Int32
    Public Property ReportId3() As Int32
    Public Property MailTemplateId1() As Int32
    Public Property MailTemplateId2() As Int32
    Public Property MailTemplateId3() As Int32
    Public Property EsAvanzada() As String

#End Region
#Region "Methods"
    ''' <summary>
    ''' Lists and combo boxes that show items through ToString display the Name, and if Name is set
    ''' to Nothing this returns Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
#End Region
End Class
End Namespace
