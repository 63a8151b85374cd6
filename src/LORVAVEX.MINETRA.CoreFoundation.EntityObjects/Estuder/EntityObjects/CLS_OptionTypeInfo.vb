' Describes an option type record (Id, name, path, icon) and defines eMinetraElement, the numbered
' kinds of element a menu item can be.
Namespace Estuder.EntityObjects
Public Class CLS_OptionTypeInfo
    ''' <summary>
    ''' Each member has an explicit value, so stored integers keep their meaning if members are
    ''' reordered, and None = 0 is what an unset value reads as.
    ''' </summary>
    Public Enum eMinetraElement
        None = 0
        Book = 1
        Vista = 2
        Reporte = 3
        CuboDeDatos = 4
        Subconjunto = 5
        Integrador = 6
        Procedimiento = 7
        ListaDeTareas = 8
        Dashboard = 9

        IntegradorV2 = 10
        ControlCalendario = 11
        DLL = 12
    End Enum
    Public Property Id As Integer
    Public Property OptionType As String = String.Empty
    Public Property Path As String = String.Empty
    Public Property Icon As String = String.Empty

    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const Name As String = "tipo02"
        Public Const Path As String = "ruta02"
        ''' <summary>
        ''' IconPath holds the column for the Icon property.
        ''' </summary>
        Public Const IconPath As String = "icon02"
    End Class
End Class
End Namespace
