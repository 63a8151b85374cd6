' Holds one policy configuration as a plain data object: an id, code, name, on/off status, the
' book and template it points to, a running folio and an accounting system id. The nested
' FieldName class pairs each property with the string name of its stored field, and the
' ComponentModel attributes describe the properties to designers and data binding. No method here
' loads, saves or checks the values, so they are set and read from outside.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_PolicyConfigInfo
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Inactivo is 0, so a new instance whose Status is never set reports Inactivo, the enum's
    ''' default.
    ''' </summary>
    Public Enum eStatus
        Inactivo = 0
        Activo = 1
    End Enum

#Region "Campos de BD"
    ''' <summary>
    ''' Most of these names differ from the property names, for example Id is paired with "Num_doc"
    ''' and TemplateId with "Plantilla", so mapping by property name alone would miss them.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Num_doc"
        Public Const Code As String = "Code"
        Public Const Name As String = "Nombre"
        Public Const Status As String = "Estatus"
        Public Const BookId As String = "Book"
        Public Const TemplateId As String = "Plantilla"

        Public Const ActualFolio As String = "FolioAct_Grupo"
        Public Const AccountingSystemId As String = "AccountingSystemId"
    End Class

#End Region

#Region "Propiedades"
    ''' <summary>
    ''' ReadOnly(True) on these properties only tells designers and property grids not to allow
    ''' editing; the public setters still accept assignment from code.
    ''' </summary>
    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("Indica el id de la configuración.")>
    Public Property Id As Integer

    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("Indica la clave de la configuración.")>
    Public Property Code As String = String.Empty

    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DisplayName("Nombre")>
    <System.ComponentModel.Description("Indica el id de la configuración.")>
    Public Property Name As String = String.Empty

    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DisplayName("Estatus")>
    <System.ComponentModel.Description("Indica el estatus de la configuración.")>
    Public Property Status As eStatus

    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DisplayName("IdBook")>
    <System.ComponentModel.Description("Indica el id del book que se captura en esta configuración.")>
    Public Property BookId As Integer

    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DisplayName("IdPlantilla")>
    <System.ComponentModel.Description("Indica el id de la plantilla que usa esta configuración.")>
    Public Property TemplateId As Integer

    ''' <summary>
    ''' Long gives the folio a 64-bit range; it starts at 0 until assigned.
    ''' </summary>
    <System.ComponentModel.Category("Datos")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DesignOnly(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DisplayName("SiguienteFolio")>
    <System.ComponentModel.Description("Indica el folio actual que lleva la configuracion.")>
    Public Property ActualFolio As Long


    ''' <summary>
    ''' Carries none of the ComponentModel attributes, so designers treat it with their defaults
    ''' rather than the Datos category and read-only flag the other properties declare.
    ''' </summary>
    Public Property AccountingSystemId As Integer

#End Region

End Class
End Namespace
