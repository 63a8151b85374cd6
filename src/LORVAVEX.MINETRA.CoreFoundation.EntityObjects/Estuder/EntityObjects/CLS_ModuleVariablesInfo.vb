' Describes one variable of a module: its name, description, data type, creation date and whether
' it is an input or output. Each property carries System.ComponentModel attributes, so a property
' grid or similar designer shows it under a Spanish label and category. The nested FieldName class
' maps each property to its uppercase column name.
Imports System.ComponentModel

Namespace Estuder.EntityObjects
Public Class CLS_ModuleVariablesInfo
    ''' <summary>
    ''' DisplayName and Description give the label and help text a property grid shows.
    ''' Browsable(True) keeps the property visible, ReadOnly(False) keeps it editable, and Category
    ''' sets the group it is listed under.
    ''' </summary>
    <DisplayName("Nombre del Modulo")>
    <Description("Indica el nombre del modulo de minetra.")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Datos")>
    Public Property ModuleName As String

    <DisplayName("Nombre de Variable")>
    <Description("Indica el nombre de la variable para minetra.")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Datos")>
    Public Property VariableName As String

    <DisplayName("Descripcion")>
    <Description("Indica la descripcion de la variable.")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Datos")>
    Public Property Description As String

    <DisplayName("Tipo de dato")>
    <Description("Indica el tipo de dato de la variable de minetra.")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Datos")>
    Public Property Type As String

    ''' <summary>
    ''' Placed in the "Fecha" category rather than "Datos", so it is grouped apart from the other
    ''' properties. With no initializer it starts at Date's default value.
    ''' </summary>
    <DisplayName("Fecha de creacion")>
    <Description("indica la fecha de creacion del regitro.")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Fecha")>
    Public Property CreateDate As Date

    ''' <summary>
    ''' Mode is a free string, and nothing in this class limits it to the two values its description
    ''' names.
    ''' </summary>
    <DisplayName("Modalidad")>
    <Description("Indica si l a variable es de entrada o salida")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DesignOnly(False)>
    <Category("Datos")>
    Public Property Mode As String

    Public Class FieldName
        Public Const ModuleName As String = "MODULE_NAME"
        Public Const VariableName As String = "VAR_NAME"
        Public Const Description As String = "VAR_DESC"
        Public Const Type As String = "VAR_TYPE"
        Public Const CreateDate As String = "CREATE_DATE"
        Public Const Mode As String = "VAR_MODE"
    End Class
End Class
End Namespace
