' Describes one task list as a record of nine public properties. Their System.ComponentModel
' attributes control how designers and property grids show them: all are in the Data category,
' carry Spanish display names and are marked read-only. The nested FieldName class holds one
' external field name per property, under the same identifier. Code that maps stored data to or
' from an instance can then use FieldName.X instead of repeating the literal.
Imports System.ComponentModel

Namespace Estuder.EntityObjects
    Public Class CLS_TaskListInfo

        ''' <summary>
        ''' ReadOnly(True) only affects editors such as a property grid; the public setter still
        ''' lets code assign the value.
        ''' </summary>
        <Description("Indica el id de la lista de tareas")>
        <[ReadOnly](True)>
        <Bindable(True)>
        <DesignOnly(False)>
        <DisplayName("Id")>
        <Browsable(True)>
        <Category("Data")>
        Public Property Id As Int32

        ''' <summary>
        ''' String properties start as String.Empty rather than Nothing, so a new instance can be
        ''' read or bound without null checks.
        ''' </summary>
        <DisplayName("Clave")>
        <Description("Indica la clave de la tarea")>
        <Bindable(True)>
        <DesignOnly(False)>
        <[ReadOnly](True)>
        <Category("Data")>
        <Browsable(True)>
        Public Property Code As String = String.Empty

        <Browsable(True)>
        <Category("Data")>
        <DisplayName("Nombre")>
        <Description("Indica el nombre de la lista de tareas")>
        <DesignOnly(False)>
        <Bindable(True)>
        <[ReadOnly](True)>
        Public Property Name As String = String.Empty

        <[ReadOnly](True)>
        <Bindable(True)>
        <Browsable(True)>
        <Category("Data")>
        <DisplayName("Descripcion")>
        <Description("Indica la descripción de la lista de tareas")>
        <DesignOnly(False)>
        Public Property Description As String = String.Empty

        <DesignOnly(False)>
        <DisplayName("Activa")>
        <Category("Data")>
        <Browsable(True)>
        <[ReadOnly](True)>
        <Bindable(True)>
        <Description("Indica si la lista está habilitada o deshabilitada")>
        Public Property EnabledStatus As Boolean

        ''' <summary>
        ''' Until it is set, CreationDate holds the Date default, Date.MinValue, since a Date cannot
        ''' be null.
        ''' </summary>
        <Browsable(True)>
        <DesignOnly(False)>
        <[ReadOnly](True)>
        <Bindable(True)>
        <DisplayName("FechaCreacion")>
        <Category("Data")>
        <Description("Indica la fecha de creación de la lista de tareas")>
        Public Property CreationDate As Date

        <DesignOnly(False)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <Category("Data")>
        <DisplayName("UsuarioCreacion")>
        <Description("Indica el usuario que creó la lista de tareas")>
        <Browsable(True)>
        Public Property CreationUser As String = String.Empty

        <Bindable(True)>
        <[ReadOnly](True)>
        <Browsable(True)>
        <Category("Data")>
        <DisplayName("PasoActual")>
        <Description("Indica el paso en el cual se encuentra la ejecución de la lista de tareas")>
        <DesignOnly(False)>
        Public Property CurrentStep As Int32

        ''' <summary>
        ''' The integer literal 0 is converted to the Boolean False, so silent mode is off unless it
        ''' is set.
        ''' </summary>
        <Category("Data")>
        <Browsable(True)>
        <DisplayName("ModoSilecionso")>
        <DesignOnly(False)>
        <[ReadOnly](True)>
        <Bindable(True)>
        <Description("Indica si la lista de tareas debe ejecutarse sin la pantalla de interacción con el usuario.")>
        Public Property IsSilenceMode As Boolean = 0

        ''' <summary>
        ''' The field names follow no single rule: Code and Description match their property names,
        ''' while Id and Name get a TaskList_ prefix and the others use different underscored words,
        ''' so each must be looked up here rather than derived.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "TaskList_Id"
            Public Const Code As String = "Code"
            Public Const Name As String = "TaskList_Name"
            Public Const Description As String = "Description"
            Public Const EnabledStatus As String = "Enabled_Status"
            Public Const CreationDate As String = "Create_Date"
            Public Const CreationUser As String = "Create_User"
            Public Const CurrentStep As String = "Current_Step"
            Public Const IsSilenceMode As String = "Silence_Mode"
        End Class

    End Class
End Namespace
