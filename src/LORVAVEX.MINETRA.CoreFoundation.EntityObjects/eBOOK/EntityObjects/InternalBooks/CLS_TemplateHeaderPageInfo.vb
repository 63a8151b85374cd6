' Holds one header page of a template as plain data, with no logic of its own. Its
' System.ComponentModel attributes control how a property grid shows and edits each value. The
' nested FieldName class gives each property a column name, so code filling the object from a row
' can use the constants instead of literals.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_TemplateHeaderPageInfo

    ''' <summary>
    ''' Browsable(False) hides Id and TemplateId from the property grid, so neither can be edited
    ''' there.
    ''' </summary>
    <CategoryAttribute("Datos"), DesignOnly(False), Bindable(False), [ReadOnly](True),
      BrowsableAttribute(False),
      DescriptionAttribute("Indicates the control's id assigned in database.")>
    Public Property Id As Integer

    <CategoryAttribute("Datos"), DesignOnly(False), Bindable(False), [ReadOnly](True),
      BrowsableAttribute(False),
      DescriptionAttribute("Indicates the number id of the template assigned.")>
    Public Property TemplateId As Integer

    ''' <summary>
    ''' DefaultValue only marks "Nombre" as the designer's reset value; the property itself starts
    ''' as String.Empty.
    ''' </summary>
    <CategoryAttribute("Datos"), DesignOnly(False), Bindable(False), [ReadOnly](False),
      BrowsableAttribute(True),
      DefaultValueAttribute("Nombre"),
      DescriptionAttribute("Indica el nombre de la pestaña de encabezado.")>
    Public Property Name As String = String.Empty


    <[ReadOnly](False), Bindable(False), Browsable(True), DesignOnly(False),
      CategoryAttribute("Datos"), DefaultValue("Descripción"),
      Description("Indica la descripción larga de la página de encabezado.")>
    Public Property Description As String = String.Empty


    <[ReadOnly](True), Bindable(False), Browsable(True), DesignOnly(False),
      CategoryAttribute("Datos"), DefaultValue(0),
      Description("Indica el orden asignado a la página.")>
    Public Property Order As Integer


    ''' <summary>
    ''' Id maps to the num_doc column rather than to one named Id, and the page properties map to
    ''' PageName, PageDescription and PageOrder.
    ''' </summary>
    Public Class FieldName

        Public Const Id As String = "num_doc"
        Public Const TemplateId As String = "TemplateId"
        Public Const PageName As String = "PageName"
        Public Const PageDescription As String = "PageDescription"
        'Campo que se utiliza para el ordenamiento lógico de las páginas
        Public Const PageOrder As String = "PageOrder"
    End Class

End Class
End Namespace
